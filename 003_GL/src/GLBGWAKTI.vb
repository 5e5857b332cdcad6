' Shows a caller-filled DataTable of log rows in a read-only grid and can export that grid to a
' spreadsheet file that is then opened. The caller must fill EindtAnzeige before the form loads.
' Load adds a derived file-name column to the table and then binds it. Binding raises
' InitializeLayout, which sets captions, widths, column order and the sort. The toolbar button,
' the menu item and F7/F8 all close the form through btnEnde.
Imports telleRio.ListTools
Imports telleRio
Imports LST = combit.ListLabel27
Imports telleRio.DatenBasis
Imports telleRio.Strings
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinEditors


Partial Public Class GLBGWAKTI
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Starts True and is cleared only as the last step of Load, once the grid is bound.
    ''' </summary>
    Private KeineEvents As Boolean = True
    ''' <summary>
    ''' Must hold the columns ZUSATZ, LFDNR, DATUMZEIT, PGM, AKTION and RESULT. ZUSATZ is read for
    ''' each row, and the others are looked up by key in InitializeLayout, which throws if one is
    ''' absent.
    ''' </summary>
    Public EindtAnzeige As New DataTable

    ''' <summary>
    ''' Returning True marks the key as handled, so F1 goes no further in dialog key processing. F7
    ''' and F8 close the form through the same button click as the Ende button.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.F1
                Return True
            Case Keys.F7, Keys.F8
                btnEnde.PerformClick()
                Return True
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Private Sub GLBGWAKTI_Load(sender As Object, e As EventArgs) Handles Me.Load
        tipFTaste.SetToolTip(btnEnde, "F7/F8")

        ' Adding the column throws if the table already has XZUSATZ, so the same table cannot be
        ' shown by a second load of this form.
        EindtAnzeige.Columns.Add("XZUSATZ", GetType(String))
        For Each drTmp As DataRow In EindtAnzeige.Rows
            ' The match ignores case, so "C:\x\Load.sql" gives XZUSATZ "Load.sql". Rows whose
            ' ZUSATZ has another ending, or is empty, keep XZUSATZ null.
            If drTmp("ZUSATZ").ToString.ToUpper.EndsWith(".SQL") Then
                drTmp("XZUSATZ") = Path.GetFileName(drTmp("ZUSATZ").ToString)
            End If
        Next

        ' Binding comes after the column is added, so the layout event sees XZUSATZ and can
        ' position it.
        ugAnzeige.DataSource = EindtAnzeige
        KeineEvents = False
    End Sub


    ''' <summary>
    ''' Routes the toolbar button through btnEnde, so every close takes one path.
    ''' </summary>
    Private Sub tsbEnde_Click(sender As Object, e As EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    Private Sub tsmiFZHilfe_Click(sender As Object, e As EventArgs) Handles tsmiFZHilfe.Click
        ' Sends F1 to the focused control as if the user had pressed it.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True

        e.Layout.Override.AllowColSizing = AllowColSizing.Free
        e.Layout.AutoFitStyle = AutoFitStyle.None
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.Single
        e.Layout.Override.HeaderStyle = HeaderStyle.Standard
        ' The second argument False sorts by LFDNR in ascending order.
        e.Layout.Bands(0).SortedColumns.Add("LFDNR", False)

        'Für jede Spalte...
        For Each band As UltraGridColumn In e.Layout.Bands(0).Columns
            ' Every cell is made read-only, together with the add and delete settings above.
            band.CellActivation = Activation.NoEdit

            Select Case band.Key.ToLower
                Case "lfdnr"
                    band.Header.Caption = "lfd.Nr."
                    band.Width = 50
                    band.CellAppearance.TextHAlign = HAlign.Center
                    band.Header.Appearance.TextHAlign = HAlign.Center
                Case "datumzeit"
                    band.Header.Caption = ""
                    band.Width = 60
                    ' Shows only the time of day on a 24-hour clock. The date part stays in the
                    ' data.
                    band.Format = "HH:mm:ss"
                    band.CellAppearance.TextHAlign = HAlign.Right
                    band.Header.Appearance.TextHAlign = HAlign.Right
                Case "pgm"
                    band.Header.Caption = ""
                    band.Width = 80
                    band.CellAppearance.TextHAlign = HAlign.Left
                    band.Header.Appearance.TextHAlign = HAlign.Left
                Case "aktion"
                    band.Header.Caption = "Aktion"
                    band.Width = 400
                    band.CellAppearance.TextHAlign = HAlign.Left
                    band.Header.Appearance.TextHAlign = HAlign.Left
                Case "xzusatz"
                    band.Header.Caption = ""
                    band.Width = 200
                    band.CellAppearance.TextHAlign = HAlign.Left
                    band.Header.Appearance.TextHAlign = HAlign.Left
                Case "result"
                    band.Header.Caption = "Hinweis"
                    band.Width = 300
                    band.CellAppearance.TextHAlign = HAlign.Left
                    band.Header.Appearance.TextHAlign = HAlign.Left
                ' Any other column is hidden, ZUSATZ among them, so only its shortened XZUSATZ
                ' form is visible.
                Case Else
                    band.Hidden = True
            End Select
        Next

        Dim position As Integer = 0
        ' Fixes the display order LFDNR, DATUMZEIT, PGM, AKTION, XZUSATZ, RESULT at positions 0 to
        ' 5, independent of the table's column order.
        e.Layout.Bands(0).Columns("LFDNR").Header.VisiblePosition = position
        position += 1
        e.Layout.Bands(0).Columns("DATUMZEIT").Header.VisiblePosition = position
        position += 1
        e.Layout.Bands(0).Columns("PGM").Header.VisiblePosition = position
        position += 1
        e.Layout.Bands(0).Columns("AKTION").Header.VisiblePosition = position
        position += 1
        e.Layout.Bands(0).Columns("XZUSATZ").Header.VisiblePosition = position
        position += 1
        e.Layout.Bands(0).Columns("RESULT").Header.VisiblePosition = position
        position += 1
    End Sub

    Private Sub btnArbeitsliste_Click(sender As Object, e As EventArgs) Handles btnArbeitsliste.Click
        Try
            Cursor = Cursors.WaitCursor
            ' GetTempFileName creates an empty .tmp file, which is deleted again.
            Dim Source As String = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(Source)
            ' GetTempFileName creates an empty .tmp file, which is deleted again. The export goes to a sibling name with
            ' .XLS instead, e.g. tmpA1.tmp becomes tmpA1.XLS.
            Source = Path.GetDirectoryName(Source) + "\" + Path.GetFileNameWithoutExtension(Source) + ".XLS"
            ' Writes the grid as a spreadsheet to that path.
            xlsAusgabe.Export(ugAnzeige, Source)
            ' Opens the file with whatever program the system associates with the .XLS extension.
            System.Diagnostics.Process.Start(Source)
        Catch ex As Exception
            ' Any failure during the export or the open is passed here with the current stack
            ' trace.
            Dim meldung = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            ' Restoring the cursor in Finally means it also resets after a failed export.
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
