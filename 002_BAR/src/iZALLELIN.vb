' Shows an information form that lists label and value pairs in a two-column, read-only grid. The
' Load handler adds the two columns to the shared table, binds it to the grid and then appends
' rows through one helper. Binding fires the layout handler, which styles and orders those two
' columns. Double-clicking a row acts on its LABEL text. F1 opens a PDF named after the form, and
' F7, F8 and Escape close the form. The menu items and the logo each open a modal dialog that is
' disposed afterwards.
Imports System.Drawing.Font
Imports System.Drawing.SystemFonts
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.GridModul
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors

Public Class iZALLELIN
    Inherits iBSForm


    ''' <summary>
    ''' Created when the form is created. It supplies the help folder, the version, user, database
    ''' and path values shown on load, and the list of active programs.
    ''' </summary>
    Private AppVar As AppVariable = New AppVariable

    ''' <summary>
    ''' Backing table for the grid. It has no columns until Load adds LABEL and INHALT, so rows can
    ''' only be appended after that point.
    ''' </summary>
    Private dtAnzeige As DataTable = New DataTable

    ''' <summary>
    ''' Returning True marks the key as handled, so the base class does not process F1, F7, F8 or
    ''' Escape any further. All other keys go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            ' Hilfe
            Try
                Dim startInfo As ProcessStartInfo = New ProcessStartInfo()
                startInfo.ErrorDialog = True
                ' With a help folder of C:\Doku and this form's name, this opens
                ' C:\Doku\iZALLELIN.PDF.
                startInfo.FileName = AppVar.DokuVerzeichnis & "\" & Me.Name & ".PDF"
                startInfo.UseShellExecute = True

                ' Because ErrorDialog is set, a missing file or a failed shell start can show the
                ' system error dialog. Any exception that still reaches this block is discarded,
                ' so F1 never raises an error to the caller.
                System.Diagnostics.Process.Start(startInfo)

            Catch ex As Exception

            End Try
            Return True

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.F8 OrElse keyData = Keys.Escape Then
            ' Escape and both function keys go through the OK button's click handler, so they
            ' close the form the same way the button does.
            btnOK.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function


    ''' <summary>
    ''' Appends one row to the shared table. Passing two empty strings produces a blank separator
    ''' row. A heading row puts its text in INHALT and leaves LABEL empty.
    ''' </summary>
    Private Sub dtAnzeige_Zeile(ue_Label As String, ue_Inhalt As String)

        Dim drNew As DataRow = dtAnzeige.NewRow
        drNew("LABEL") = ue_Label
        drNew("INHALT") = ue_Inhalt
        dtAnzeige.Rows.Add(drNew)

    End Sub


    Private Sub iZALLELIN_Load( sender As Object, e As System.EventArgs ) Handles MyBase.Load
        Me.Text = My.Application.Info.ProductName

        tipFTaste.SetToolTip(Me.btnOK, "F7/F8")

        ' The columns must exist before the grid is bound. Binding raises InitializeLayout, and
        ' that handler looks up LABEL and INHALT by key, which would fail if they were missing.
        dtAnzeige.Columns.Add("LABEL", GetType(String))
        dtAnzeige.Columns.Add("INHALT", GetType(String))
        ugAnzeige.DataSource = dtAnzeige

        ' The double-click handler matches the "Homepage", "Mail schreiben an ..." and
        ' "Fernwartung" labels by exact text, so renaming any of them here disables its action.
        dtAnzeige_Zeile("Produkt", My.Application.Info.ProductName)
        dtAnzeige_Zeile("Version", AppVar.VerfahrenVersion)
        dtAnzeige_Zeile("Copyright", My.Application.Info.Copyright)
        dtAnzeige_Zeile("Firma", My.Application.Info.CompanyName)
        dtAnzeige_Zeile("Homepage", "http://www.softwarehaus.example")
        dtAnzeige_Zeile("Mail schreiben an ...", "mailto:")

        dtAnzeige_Zeile("", "")
        ' The lookup result is checked for Nothing. The customer row is added only when a row
        ' comes back.
        Dim drGLEINSTELL As DataRow = GL.DBZugriff.GetGLEINSTELL_1ROW( 0, "KUNDENKUERZEL", "*", "*" )
        If drGLEINSTELL IsNot Nothing Then
            dtAnzeige_Zeile("Kundenkürzel", drGLEINSTELL("DATEN").ToString)
        End If

        dtAnzeige_Zeile("Benutzer", AppVar.BENUTZERNAME & " (" & AppVar.BENUTZER & ")")
        dtAnzeige_Zeile("lfd.Nr. ADANMELD", GL.iBSVariable.GLDLLVar.ADANMELD_LFDNR.ToString)
        dtAnzeige_Zeile("Menü", AppVar.MENNAME)
        dtAnzeige_Zeile("Datenbank (DBIBS)", AppVar.DBIBS_DSN & " [" & AppVar.DBIBS_USER & " / " & AppVar.DBIBS_DBTYP & "]")
        dtAnzeige_Zeile("Datenbank (KAIBS)", AppVar.KAIBS_DSN & " [" & AppVar.KAIBS_USER & "]")

        dtAnzeige_Zeile("Report-/Druckmodul", "List & Label® Version 27: Copyright combit® GmbH")

        dtAnzeige_Zeile("Fernwartung", "Moorhuhnschießen")

        dtAnzeige_Zeile("LOGIN.XML", AppVar.LOGIN_XML)

        dtAnzeige_Zeile("", "")
        dtAnzeige_Zeile("", "Sonstige Einstellungen")
        dtAnzeige_Zeile("Druck-Verzeichnis", AppVar.PfadDruckDir)
        dtAnzeige_Zeile("List+Label-Vorlagen", AppVar.PfadLLVorlagen)
        dtAnzeige_Zeile("Office-Vorlagen", AppVar.PfadXLSVorlagen)
        dtAnzeige_Zeile("LL_DLLPfad", AppVar.PfadLL_DLL)
        dtAnzeige_Zeile("LL_Lizenz", AppVar.LL_LicensingInfo )
        Select Case AppVar.ArchivSystem
            Case "STARKE"
                dtAnzeige_Zeile("Archiv", "Starke-DMS [" & AppVar.ArchivSystemEXE & "]")
            Case Else
                dtAnzeige_Zeile("Archiv", "nicht angeschlossen")
        End Select

        dtAnzeige_Zeile("", "")
        dtAnzeige_Zeile("", "Aktive Programme")
        ' Each row's FORM cell is treated as an iBSForm, and its name and caption become one grid
        ' row.
        For Each row As DataRow In AppVar.dsiBS.Tables("AKTIVEPGM").Rows
            Dim frm As iBSForm = row("FORM")
            dtAnzeige_Zeile(frm.Name, frm.Text)
        Next


    End Sub


    Private Sub btnOK_Click( sender As System.Object, e As System.EventArgs ) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub ugAnzeige_DoubleClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickCellEventArgs) Handles ugAnzeige.DoubleClickCell

        ' Rows are told apart only by their LABEL text. Blank separator rows and every other label
        ' fall through with no action.
        If e.Cell.Row.Cells("LABEL").Value.ToString = "Homepage" Then
            Try
                ' The INHALT text is passed straight to Process.Start, and any failure is ignored.
                Process.Start(e.Cell.Row.Cells("INHALT").Value.ToString)
            Catch ex As Exception

            End Try

        ElseIf e.Cell.Row.Cells("LABEL").Value.ToString = "Mail schreiben an ..." Then
            Try
                Process.Start(e.Cell.Row.Cells("INHALT").Value.ToString)

            Catch ex As Exception

            End Try

        ElseIf e.Cell.Row.Cells("LABEL").Value.ToString = "Fernwartung" Then
            Try
                ' The wait cursor stays on while the download call runs. The Finally block resets
                ' it whether the call succeeds or throws.
                Me.Cursor = Cursors.WaitCursor
                GL.GLModule.Download_Moorhuhn( True )

            Catch ex As Exception
                ' The exception, together with the current stack trace, is handed to the error
                ' handler instead of being rethrown.
                Dim FEMldung As GL.Fehlermeldung = New GL.Fehlermeldung( New System.Diagnostics.StackTrace(), ex, False, "" )

            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If


    End Sub

    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        Dim ColVisPos As Integer

        With e.Layout

            ' UltraGrid
            .TabNavigation = TabNavigation.NextControl
            ' Together with ExtendLastColumn, hiding empty rows lets the grid end at its last
            ' filled row, while the last visible column stretches across the remaining width.
            .EmptyRowSettings.ShowEmptyRows = False
            .AutoFitStyle = AutoFitStyle.ExtendLastColumn
            .Override.AllowRowFiltering = DefaultableBoolean.False
            .ScrollBounds = ScrollBounds.ScrollToLastItem
            .Override.AllowAddNew = AllowAddNew.No
            .Override.AllowDelete = DefaultableBoolean.False
            ' Turning off add, delete and update keeps the bound table unchanged by the user.
            .Override.AllowUpdate = DefaultableBoolean.False
            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .Override.RowSelectors = DefaultableBoolean.False
            .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.SelectTypeRow = SelectType.None
            .Override.HeaderStyle = HeaderStyle.Default
            .Override.RowSelectors = DefaultableBoolean.False
            .Override.RowAppearance.BorderColor = Color.DarkGray
            .Override.CellAppearance.BorderColor = Color.DarkGray
            .Override.HeaderClickAction = HeaderClickAction.SortMulti

            ' UltraGrid-Band
            .Bands(0).HeaderVisible = False
            .Bands(0).ColHeadersVisible = False

            'Spalten
            For Each col As UltraGridColumn In .Bands(0).Columns

                ' NoEdit cells block editing but still raise double-click, so the grid stays display-only.
                col.CellActivation = Activation.NoEdit

                ' Keys are compared in lower case, so the binding's LABEL and INHALT keys match
                ' these cases. Any other column that appears is hidden.
                Select Case col.Key.ToString.ToLower

                    Case "label"
                        col.Width = 150
                        col.Format = "0"
                        col.CellAppearance.BackColor = Color.LightGray
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left
                        col.Header.ToolTipText = "Bürgschaft-Nr. 1"

                    Case "inhalt"
                        ' The width of 1 is only a starting value. INHALT is the last visible
                        ' column, so ExtendLastColumn widens it to fill the grid.
                        col.Width = 1
                        col.CellAppearance.BackColor = Color.White
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left


                    Case Else
                        col.Hidden = True

                End Select

            Next

            ColVisPos = 0

            ' The positions are set explicitly, so LABEL always shows left of INHALT regardless of
            ' the order the columns were bound in.
            .Bands(0).Columns("LABEL").Header.VisiblePosition = ColVisPos
            ColVisPos = ColVisPos + 1

            .Bands(0).Columns("INHALT").Header.VisiblePosition = ColVisPos
            ColVisPos = ColVisPos + 1

        End With

    End Sub

    Private Sub tsmiLizenzenVerwalten_Click(sender As Object, e As EventArgs) Handles tsmiLizenzenVerwalten.Click

        Dim GLLIZENZ As GL.GLLIZENZ = Nothing

        Try
            GLLIZENZ = New GL.GLLIZENZ()
            GLLIZENZ.ShowDialog()

        Catch ex As Exception
            Dim FEMldung As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        Finally
            ' The Finally block closes and disposes the dialog even when ShowDialog throws. It
            ' skips both calls when the constructor itself failed and the variable is still
            ' Nothing.
            If Not GLLIZENZ Is Nothing Then
                GLLIZENZ.Close()
                GLLIZENZ.Dispose()
            End If
        End Try

    End Sub

    Private Sub tsmiKundenKuerzel_Click( sender As Object, e As EventArgs ) Handles tsmiKundenKuerzel.Click

        Dim GLKUNDENKUERZEL As GL.GLKUNDENKUERZEL = Nothing

        Try
            GLKUNDENKUERZEL = New GL.GLKUNDENKUERZEL()
            GLKUNDENKUERZEL.ShowDialog()

        Catch ex As Exception
            Dim FEMldung As GL.Fehlermeldung = New GL.Fehlermeldung( New System.Diagnostics.StackTrace(), ex, False, "" )

        Finally
            If Not GLKUNDENKUERZEL Is Nothing Then
                GLKUNDENKUERZEL.Close()
                GLKUNDENKUERZEL.Dispose()
            End If
        End Try

    End Sub

    Private Sub LogoPictureBox_DoubleClick( sender As Object, e As EventArgs ) Handles LogoPictureBox.DoubleClick

        Dim GLFTP As GL.GLFTP = Nothing

        Try

            GLFTP = New GL.GLFTP
            GLFTP.ShowDialog()

        Catch ex As Exception
            Dim FEMldung As GL.Fehlermeldung = New GL.Fehlermeldung( New System.Diagnostics.StackTrace(), ex, False, "" )

        Finally

            ' Only Dispose is called here, unlike the two menu handlers, which call Close first.
            If Not GLFTP Is Nothing Then
                GLFTP.Dispose()
            End If

        End Try

    End Sub

End Class
