' Lays out the DRANZ grid of KAL370 for display and Excel export, reads one short text from the
' KABPOS table, and handles the output path typed into BA_ANZ. The grid's InitializeLayout handler
' sets colours, column captions, widths, formats and order, then marks rows by their values. The
' exporter's InitializeColumn handler sets Excel number formats by column key. CB_PFAD switches
' BA_ANZ between manual entry and L_HOLE_BA, and leaving BA_ANZ checks each directory of the path
' and whether the PDF already exists. DollarStatus is shared state: ASK and L_LESE_ST leave their
' result in it, and ASKText must be built before each ASK call.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL
Imports iBSSpecialGridMethods
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Shared
Imports [Global].Aloaha_ZUGFeRD
Imports System.Data.Entity.Core.Common.CommandTrees.ExpressionBuilder
Imports Infragistics.Win.UltraWinTabControl
Imports GL.Abfragen
Imports BAR.BaseGlobal
Imports BAR.BAR_Global
Imports BAR.BAR_Subs



Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub DRANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        ' The status text and Refresh come first so the message is painted before the layout work.
        ' Nothing in this handler clears it again; BA_ANZ_Leave sets it to empty at its end.
        iBS_SetStatusText("Aufbereiten für Excelausgabe")
        Me.Refresh()

        ' With ZEBRA_EIN on, iBSuGrid_InitFarben gets the POANZ colour pairs, and the per-column
        ' colour blocks below are skipped. With it off, solid borders and middle alignment are set
        ' here and each column gets its own TLANZ or OZANZ colours.
        If BAR_Global.ZEBRA_EIN = True Then
            Call BAR_Subs.iBSuGrid_InitFarben(DRANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        ' Any exception from here down, such as a missing column key in the positioning or row
        ' loop, reaches the Catch, which leaves the handler. iBSTranslateGrid at the end is then
        ' not called.
        Try
            Dim _CurrentBand As UltraGridBand = e.Layout.Bands(0)

            'Eine Ebene im Dataset
            _CurrentBand.LevelCount = 1

            ' The groups are cleared before T1 is added so that a repeated layout event does not
            ' fail on an existing T1. Every column is put into T1 further down, and the group
            ' header is hidden.
            _CurrentBand.Groups.Clear()
            _CurrentBand.GroupHeadersVisible = False

            _CurrentBand.Groups.Add("T1")

            ' ExternalSortMulti lets header clicks mark sort columns without the grid sorting the
            ' rows itself.
            _CurrentBand.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.ExternalSortMulti

            'GroupBy unterdrücken
            e.Layout.GroupByBox.Hidden = True

            ' ResizeAllColumns scales all visible columns to the grid width, so the Width values
            ' set below act as relative proportions.
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' MaxSelectedRows of 1 allows only a single selected row at a time.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            ' The same ActiveCellBorderThickness from BAR_Global is used for the active cell
            ' border and the selection overlay border, so both lines match.
            e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            DRANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            DRANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            DRANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim _Columnlist As String

            'Columns
            For Each Column As UltraGridColumn In _CurrentBand.Columns
                'Nach Möglichkeit alles read-only
                Column.CellActivation = Activation.NoEdit

                ' die beiden Ebenen in Gruppen "unterteilen", falls Summen gebraucht werden
                ' muss der Name geändert werden. Der Name muss mit Sum beginnen !!!!
                Column.Group = _CurrentBand.Groups("T1")

                ' The key is lowercased once, so the cases below match whatever casing the data
                ' source gives its column names.
                _Columnlist = Column.Key.ToLower
                Select Case _Columnlist
                    ' Text columns DOZ, BNR, BEZ, ME_ and ADR take the TLANZ colour pair when
                    ' ZEBRA_EIN is off. The numeric columns EP_, ERG and HER take the OZANZ pair.
                    Case "doz"
                        Column.Header.Caption = "OZ"
                        Column.Width = 120
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.CellActivation = Activation.NoEdit
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.TabStop = False
                        Column.Level = 0
                    Case "bnr"
                        Column.Header.Caption = "Blatt"
                        Column.Width = 80
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.CellActivation = Activation.NoEdit
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.TabStop = False
                        Column.Level = 0
                    Case "bez"
                        Column.Header.Caption = "Kurztext"
                        Column.Width = 250
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.CellMultiLine = DefaultableBoolean.False
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.TabStop = False
                        Column.Level = 0
                    Case "me_"
                        Column.Header.Caption = "ME"
                        Column.Width = 30
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.TabStop = False
                        Column.Level = 0
                    Case "ep_"
                        Column.Header.Caption = "EP €"
                        Column.Width = 80
                        Column.Header.Appearance.TextHAlign = HAlign.Center
                        Column.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Header.Appearance.FontData.Bold = DefaultableBoolean.False
                        Column.CellAppearance.TextHAlign = HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level = 0
                        Column.TabStop = False
                        ' With the current culture's separators, 1234567.5 shows as 1,234,567.50
                        ' under the English style. Values below one still show a leading 0,
                        ' because the last integer digit is 0 and not #.
                        Column.Format = "###,###,##0.00"
                    Case "erg"
                        Column.Header.Caption = "Menge"
                        Column.Width = 80
                        Column.Header.Appearance.TextHAlign = HAlign.Center
                        Column.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Header.Appearance.FontData.Bold = DefaultableBoolean.False
                        Column.CellAppearance.TextHAlign = HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level = 0
                        Column.TabStop = False
                        ' ERG and HER show three decimals, so 12.3456 is rounded for display to
                        ' 12.346.
                        Column.Format = "###,###,##0.000"
                    Case "her"
                        Column.Header.Caption = "Hilfswert"
                        Column.Width = 80
                        Column.Header.Appearance.TextHAlign = HAlign.Center
                        Column.Header.ToolTipText = "Rechtsklick: Spalten ein- oder ausblenden"
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.Header.Appearance.FontData.Bold = DefaultableBoolean.False
                        Column.CellAppearance.TextHAlign = HAlign.Right
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.Level = 0
                        Column.TabStop = False
                        Column.Format = "###,###,##0.000"
                    Case "adr"
                        Column.Header.Caption = "Adresse"
                        Column.Width = 60
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Column.CellActivation = Activation.NoEdit
                        If BAR_Global.ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            Column.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = DefaultableBoolean.False
                        Column.TabStop = False
                        Column.Level = 0
                    ' Every column not listed above, including GRU, is hidden and left out of the
                    ' column chooser. Its values stay in the rows, so the loop below can still
                    ' read GRU.
                    Case Else
                        Column.Hidden = True
                        Column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next

            ' The counter sets the left-to-right order DOZ 0, BNR 1, BEZ 2, ME_ 3, EP_ 4, ERG 5,
            ' HER 6, ADR 7. To insert a column, add its line at the right place and the positions
            ' after it shift by one.
            Dim _VP As Integer = 0
            e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = _VP
            _VP += 1
            e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = _VP
            _VP += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = _VP
            _VP += 1
            e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = _VP
            _VP += 1
            e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = _VP
            _VP += 1
            e.Layout.Bands(0).Columns("ERG").Header.VisiblePosition = _VP
            _VP += 1
            e.Layout.Bands(0).Columns("HER").Header.VisiblePosition = _VP
            _VP += 1
            e.Layout.Bands(0).Columns("ADR").Header.VisiblePosition = _VP
            _VP += 1

            ' This loop goes over the rows already bound when the layout is initialised. ERG or
            ' HER below zero is shown in red; for example -0.5 turns red and 0 does not. iBSDec
            ' and iBSStr read the raw cell values.
            For Each rw As UltraGridRow In DRANZ.Rows
                If iBSDec(rw.Cells("ERG").Value) < 0 Then rw.Cells("ERG").Appearance.ForeColor = Color.Red
                If iBSDec(rw.Cells("HER").Value) < 0 Then rw.Cells("HER").Appearance.ForeColor = Color.Red
                ' GRU "100" bolds DOZ, BEZ, ME_ and EP_. GRU "280" or "290" bolds DOZ, BNR, BEZ
                ' and ERG instead. A row can match only one of these values, so the two blocks
                ' never apply together.
                If iBSStr(rw.Cells("GRU").Value) = "100" Then
                    rw.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    rw.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    rw.Cells("ME_").Appearance.FontData.Bold = DefaultableBoolean.True
                    rw.Cells("EP_").Appearance.FontData.Bold = DefaultableBoolean.True
                End If
                If iBSStr(rw.Cells("GRU").Value) = "280" Or iBSStr(rw.Cells("GRU").Value) = "290" Then
                    rw.Cells("DOZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    rw.Cells("BNR").Appearance.FontData.Bold = DefaultableBoolean.True
                    rw.Cells("BEZ").Appearance.FontData.Bold = DefaultableBoolean.True
                    rw.Cells("ERG").Appearance.FontData.Bold = DefaultableBoolean.True
                End If

            Next rw
        Catch ex As Exception
            Exit Sub
        End Try
        ' The translation runs only after every step above has succeeded.
        Call iBSTranslateGrid(DRANZ)
    End Sub
    ''' <summary>
    ''' Runs once per column during Excel export, separate from the grid's display formats. EP_, ERG
    ''' and HER all get three decimals in the workbook; every other column keeps the exporter's
    ''' default. The key is uppercased, so the comparison ignores case.
    ''' </summary>
    Private Sub DRANZ_InitializeColumn(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try
            If e.Column.Key.ToUpper = "EP_" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "ERG" Then
                e.ExcelFormatStr = "###,###,##0.000"
            ElseIf e.Column.Key.ToUpper = "HER" Then
                e.ExcelFormatStr = "###,###,##0.000"
            End If
        Catch ex As Exception
            ' An exception here is handed to GL.Fehlermeldung with the current stack trace, and
            ' the export goes on.
            Dim st As New System.Diagnostics.StackTrace
            Dim Fehler As New GL.Fehlermeldung(st, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the KABPOS row for the current firm (PR_FIRMA), project (PROJEKT_NR) and the given
    ''' OZ, and returns its TEXT trimmed in _kt. DollarStatus is 0 on success and -1 when no row is
    ''' found or the query fails; in both failure cases _kt becomes "????". Only _kt is written; _lt
    ''' and _doz come back unchanged.
    ''' </summary>
    Private Sub L_LESE_ST(ByRef _oz As String, ByRef _kt As String, ByRef _lt As String, ByRef _doz As String)

        ' DollarStatus is reset first, so a -1 left by an earlier call cannot look like this
        ' call's result.
        DollarStatus = 0

        Dim cmd As New OdbcCommand

        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds ? markers by position, not by the names given to Add, so the three
            ' parameters must stay in the order FIRMA, PROJEKT, OZ.
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            cmd.CommandType = CommandType.Text

            daKABPOS_1.SelectCommand = cmd

            ' A new DataTable is made for each call, so dtKABPOS_1 holds only this lookup's rows.
            ' A filled table is not merged with the previous one.
            dtKABPOS_1 = New DataTable
            daKABPOS_1.Fill(dtKABPOS_1)
            If dtKABPOS_1.Rows.Count = 0 Then
                DollarStatus = -1
                _kt = "????"
                Exit Sub
            End If

            ' If several rows match, only the first one returned is used.
            _kt = iBSStr(dtKABPOS_1.Rows(0)("TEXT")).Trim

        Catch ex As Exception
            DollarStatus = -1
            _kt = "????"
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Checking the box makes BA_ANZ editable and asks via ASK. Only a DollarStatus of 1 after ASK
    ''' keeps manual entry on. Any other result unchecks the box, reloads the path through L_HOLE_BA
    ''' and locks the field again. Unchecking always locks the field and reloads the path.
    ''' </summary>
    Private Sub CB_PFAD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PFAD.Click
        If CB_PFAD.Checked Then
            BA_ANZ.ReadOnly = False
            ' ASKText is emptied and every key T0 to T5, B0 to B5 and BI is written, empty ones
            ' included, so no text from an earlier prompt is carried into this one.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie können jetzt den Dateispeicherort manuell eingeben.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ' DollarStatus is set to 0 before ASK, so the check below reads only the value this
            ' prompt leaves.
            DollarStatus = 0
            ASK()
            If DollarStatus <> 1 Then
                CB_PFAD.Checked = False
                L_HOLE_BA()
                BA_ANZ.ReadOnly = True
            Else
                BA_ANZ.Focus()
            End If
        Else
            BA_ANZ.ReadOnly = True
            L_HOLE_BA()
            BA_ANZ.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs only the directory walk when CB_PFAD is checked. It splits the typed path at
    ''' backslashes, treats the last part as the file name and checks every leading directory in
    ''' turn. For "C:\Daten\Ausgabe\Liste" it checks "C:", "C:\Daten" and "C:\Daten\Ausgabe", then
    ''' builds "C:\Daten\Ausgabe\Liste" and looks for "C:\Daten\Ausgabe\Liste.pdf".
    ''' </summary>
    Private Sub BA_ANZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BA_ANZ.Leave
        Dim _ba As String = ""
        Dim _Datei As String = ""
        Dim _len As Integer = 0

        If CB_PFAD.Checked Then
            Try
                Dim _parts As String() = BA_ANZ.Text.Split("\"c)
                _len = _parts.Length
                ' With no backslash there is a single part: _Datei stays empty and the loop below
                ' does not run.
                If _len > 1 Then _Datei = _parts(_len - 1)
' GoTo Nochmal restarts the walk from the first part after a directory has been created, so all
' earlier directories are checked again before the walk goes deeper.
Nochmal:
                _ba = ""
                For i As Integer = 0 To _parts.Length - 2
                    If _ba = "" Then
                        _ba = _parts(i)
                    Else
                        _ba = _ba + "\" + _parts(i)
                    End If
                    If IO.Directory.Exists(_ba) = False Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Das Verzeichnis '" + _ba + "' ist nicht vorhanden!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Verzeichnis anlegen")
                        PutItemID(ASKText, "B1", "Abbruch")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        ' When DollarStatus is 1, the missing directory is created and the walk
                        ' starts over. If the creation throws, the error goes to GL.Fehlermeldung
                        ' and the code falls through to reload the path and leave. Any other
                        ' answer reloads the path through L_HOLE_BA and leaves without the PDF
                        ' check.
                        If DollarStatus = 1 Then
                            Try
                                IO.Directory.CreateDirectory(_ba)
                                GoTo Nochmal
                            Catch ex As Exception
                                Dim st As New System.Diagnostics.StackTrace
                                Dim Fehler As New GL.Fehlermeldung(st, ex)
                            End Try
                        End If
                        L_HOLE_BA()
                        Exit Sub
                    End If
                Next
                ' _Datei is added only after the last directory has been confirmed, and the ".pdf"
                ' suffix is added only in the checks below.
                _ba += "\" + _Datei
            Catch ex As Exception
                Dim st As New System.Diagnostics.StackTrace
                Dim Fehler As New GL.Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End If
        ' When the PDF already exists the user is asked again. A DollarStatus of 1 starts
        ' Explorer.exe from the fixed Windows path with no arguments. Any other result reloads the
        ' path through L_HOLE_BA.
        If IO.File.Exists(_ba + ".pdf") Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Ausgabedatei:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", _ba + ".pdf")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "ist bereits vorhanden!")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                Dim _Process1 As New Process
                Try
                    _Process1.StartInfo.FileName = "C:\windows\Explorer.exe"
                    _Process1.Start()
                Catch ex As Exception
                    Dim st As New System.Diagnostics.StackTrace
                    Dim Fehler As New GL.Fehlermeldung(st, ex)
                End Try
            Else
                L_HOLE_BA()
            End If
        End If
        ' The status text is cleared and the form repainted on every path that gets this far. The
        ' early Exit Sub returns above skip this step.
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
End Class
