' Sets up a fixed-row grid of line number, label, percentage and euro amount, and writes two
' percentage values back into a stored data record. The grid's InitializeLayout handler hides
' every other column, puts the four visible columns in order and makes only the percentage and
' euro columns editable. After that it highlights chosen rows by index, loads the saved layout and
' translates the grid. The update routine reads the KABPRZ row for the current company and project
' through the form-level adapter daKABPRZ and sets two items inside its DATEN text with PutItemID.
' It then saves the row through the same adapter, so saving relies on whatever update command
' daKABPRZ carries, because only its SelectCommand is set here.
Imports GL
Imports iBSErrorHandler
Imports System.Data.Odbc
Imports System.IO.StringReader
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports iBSentw
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Friend Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Sets the grid's columns, colours and row highlights, then loads the saved layout, translates
    ''' the grid and shows it.
    ''' </summary>
    Private Sub A2017_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles A2017.InitializeLayout
        'Zebra gestreifter A2017 muss im InitializeLayout gemacht werden 

        If ZEBRA_EIN Then ' Zebra-Modus
            ' Zebra colours are applied before the Try block. When zebra mode is off, the
            ' per-column colour branches below set the cell colours instead.
            iBSuGrid_InitFarben(A2017, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        End If

        Try

            ' Only band 0 is configured, so the grid is handled as a flat, single-level table.
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            With band
                .LevelCount = 1
                ' alle Tabellen Header sollen auch nach unten sortierbar sein
                .Groups.Clear()
                .GroupHeadersVisible = False

                ' A single group T1 holds every column, and each column's Level = 0 below places
                ' all of them on one row inside it.
                .Groups.Add("T1")

                ' With ExternalSortSingle, a header click marks the column as sorted but leaves
                ' ordering the rows to code outside the grid.
                .Override.HeaderClickAction = HeaderClickAction.ExternalSortSingle


            End With

            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            ' Empty rows fill the rest of the grid area, so a short table still fills the control.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

            ' jede Row hat eine Nummer (1,2,3..) - kann man später SortIndex nennen
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex

            ' nur links oben im Feld ein Dokument (groß genug für die Anzahl Rows)
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            ' Bild für Header, aktuell nur ein Dokument
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32

            'Definiere nur einen RowSelectorLook (sonst MarkedRows nebeneinander rot und die sortierte hat ein Bleistift)
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 0

            e.Layout.Override.ShowInkButton = ShowInkButton.Never


            Dim Z1Count As Integer
            ' Every column starts as Disabled. Only PRO and EUR are switched to AllowEdit further
            ' down, so these are the only cells a user can type into.
            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

                column.Group = band.Groups("T1")

                Select Case column.Key.ToLower
                    Case "lnr"   ' LfNr
                        column.Header.Caption = ""
                        ' Each visible column turns off the band header, so the captions set here,
                        ' such as "%" and "€", are not shown as a header row.
                        column.Header.Band.HeaderVisible = False
                        column.Width = 40
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        column.Level = 0

                    Case "kom"   ' Kommentar / Bezeichnung
                        column.Header.Caption = ""
                        column.Header.Band.HeaderVisible = False
                        column.Width = 100
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        column.Level = 0

                    Case "pro"   ' Prozent
                        column.Header.Caption = "%"
                        column.Header.Band.HeaderVisible = False
                        column.Width = 40
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        column.Level = 0
                        ' The percentage column is made editable after the general Disabled
                        ' setting above, so the later assignment wins.
                        column.CellActivation = Activation.AllowEdit

                    Case "eur"   ' Euro
                        column.Header.Caption = "€"
                        column.Header.Band.HeaderVisible = False
                        column.Width = 70
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.Header.ToolTipText = ""
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        If Not ZEBRA_EIN Then
                            column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        column.Level = 0
                        ' The euro column is made editable in the same way as PRO.
                        column.CellActivation = Activation.AllowEdit

                    ' Any other column in the data source is hidden and kept out of the column
                    ' chooser, so a new source column stays invisible until it gets its own Case
                    ' here.
                    Case Else
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select

            Next

            'Visible Position festlegen spalte.Header.VisiblePosition()
            Z1Count = 0

            ' Visible positions are given in the order LNR = 0, KOM = 1, PRO = 2, EUR = 3.
            e.Layout.Bands(0).Columns("LNR").Header.VisiblePosition = Z1Count
            Z1Count = Z1Count + 1
            e.Layout.Bands(0).Columns("KOM").Header.VisiblePosition = Z1Count
            Z1Count = Z1Count + 1
            e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = Z1Count
            Z1Count = Z1Count + 1
            e.Layout.Bands(0).Columns("EUR").Header.VisiblePosition = Z1Count
            Z1Count = Z1Count + 1

            ' ENDE TRY
        Catch er As Exception
            ' On any layout error, a message is built from the stack trace and the handler exits.
            ' This skips the row highlights, the saved layout and the translation, and A2017 is
            ' not made visible here.
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, er)
            Exit Sub
        End Try


        ' The highlights use fixed row indexes and run outside the Try, so the grid must already
        ' hold at least 42 rows, because index 41 is used.
        A2017.Rows(0).Cells("EUR").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        A2017.Rows(0).Cells("EUR").Appearance.ForeColor = Color.Red

        ' Pattern: the five rows before each of rows 11, 17, 23, 29 and 35 get a red percentage,
        ' and those rows themselves get a bold one. Rows 0, 5 and 41 get a bold euro amount. Row 3
        ' is not coloured.
        A2017.Rows(1).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(2).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(4).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(5).Cells("EUR").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        A2017.Rows(6).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(7).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(8).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(9).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(10).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(11).Cells("PRO").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        A2017.Rows(12).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(13).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(14).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(15).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(16).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(17).Cells("PRO").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        A2017.Rows(18).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(19).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(20).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(21).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(22).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(23).Cells("PRO").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        A2017.Rows(24).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(25).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(26).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(27).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(28).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(29).Cells("PRO").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        A2017.Rows(30).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(31).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(32).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(33).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(34).Cells("PRO").Appearance.ForeColor = Color.Red
        A2017.Rows(35).Cells("PRO").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        A2017.Rows(41).Cells("EUR").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

        '*** Layout laden  Layout wie zuletzt angepasst
        If A2017.iBSLayoutVerwalten Then A2017.iBSLayoutLaden()

        '*** Übersetzung
        GL.iBSTranslate.iBSTranslateGrid(A2017)

        ' The grid is shown only after all setup steps, so it does not appear half-configured.
        A2017.Visible = True

    End Sub

    ''' <summary>
    ''' Stores H_SK and H_LN, times 100, as PRO_SK and PRO_LN in the DATEN text of the KABPRZ row
    ''' for PR_FIRMA and PROJEKT_NR.
    ''' </summary>
    Private Sub L_UPDATE_KABPRZ()

        ' The routine returns without touching the database only when both values are zero. If
        ' only one is zero, both are still written, the zero one as 0.
        If H_SK.Value = 0 And H_LN.Value = 0 Then
            Return
        End If

        Dim cmdTMP As New OdbcCommand

        Dim strDATEN As String
        cmdTMP.Parameters.Clear()

        Try       ' ** Lesen aus KABPRZ
            ' und Relevante Zeile 


            cmdTMP.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the parameters must be added in the order
            ' FIRMA, then PROJEKT.
            cmdTMP.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdTMP.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdTMP.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdTMP.CommandType = CommandType.Text

            ' The command becomes the adapter's SelectCommand, and dtKABPRZ is replaced by a new
            ' table on each call, so rows from an earlier call are not carried over.
            daKABPRZ.SelectCommand = cmdTMP
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

        Catch ex As Exception
            Dim st As New StackTrace()
            ' If the read fails, an error message is built from the stack trace and the routine
            ' stops before any value is written.
            Dim fm As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try
        ' nur die 1. Zeile ..
        If dtKABPRZ.Rows.Count = 0 Then
            ' If there is no row for this company and project, nothing is inserted and the routine
            ' just ends.
            cmdTMP.Dispose()
            Exit Sub
        End If
        ' Only the first matching row is changed. It receives strDATEN as it stands after both
        ' PutItemID calls.
        strDATEN = dtKABPRZ.Rows(0)("DATEN")
        With dtKABPRZ.Rows(0)
            ' Values are stored scaled by 100, so an H_SK of 21.5 is written as 2150 under PRO_SK.
            PutItemID(strDATEN, "PRO_SK", H_SK.Value * 100)
            PutItemID(strDATEN, "PRO_LN", H_LN.Value * 100)

            .Item("DATEN") = strDATEN
            ' FIRMA and PROJEKT are set to the same values that were used to select the row.
            .Item("FIRMA") = PR_FIRMA
            .Item("PROJEKT") = PROJEKT_NR

            Try       ' Update Prozentsätze Soziallasten
                ' Update sends the changed row to the database through the adapter. If it fails, a
                ' message box is shown, and the Finally block disposes cmdTMP in both cases.
                daKABPRZ.Update(dtKABPRZ)

            Catch ex As Exception
                MessageBox.Show("Fehler beim Updaten der Prozentsätze Soziallasten|Lohnnebenkosten (-->KABPRZ)", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If Not cmdTMP Is Nothing Then cmdTMP.Dispose()
            End Try

        End With

    End Sub

End Class
