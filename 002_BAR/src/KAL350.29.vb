' Drives the invoice grid REANZ on form KAL350, plus the loading of the KASBKR list into the
' DD_BKR dropdown and the activation flag of a sheet in KABMEK/KABMED. Clicking an invoice row
' builds a confirmation text in BAR_Global.ASKText with PutItemID, resets BAR_Global.DollarStatus
' to 0 and calls BAR_Subs.ASK; if DollarStatus comes back as 1 the row's AZNR and KTR are passed
' to L_LESE_RN. The REANZ and DD_BKR InitializeLayout handlers decide which columns are visible,
' in what order and with which colours, switching on BAR_Global.ZEBRA_EIN. L_UP_BLA reads one
' KABMEK row for firm, project and sheet and sets its AKTIV_KZ. It then sets MKZ on the matching
' KABMED rows and writes KABMEK back through the same adapter. L_HOLE_BK fills DD_BKR with
' "JAHR.BKR" keys and sets the first key as the default.
Imports telleRio.UtilityFunctions
Imports telleRio.DateFunctions
Imports telleRio.IniFiles
Imports telleRio.Allgemein
Imports telleRio.Enumerationen
Imports telleRio.Formatierung
Imports telleRio.Structures
Imports telleRio.FTP
Imports telleRio.DTA
Imports telleRio.DatenbankFunktionen
Imports GL
Imports Infragistics.Win.UltraWinListPanel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports CODE128
Imports System
Imports System.IO.File
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel


Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on each click on the invoice grid and asks the user to confirm restoring the
    ''' preliminary data of the clicked invoice. The dialog is driven only through the shared
    ''' BAR_Global.ASKText and DollarStatus fields.
    ''' </summary>
    Private Sub REANZ_Click(sender As Object, e As System.EventArgs) Handles REANZ.Click

        'verhindert beim Start (Öffnen), das die zweite Zeile markiert ist
        If StartMerker = True Then Return


        ' The scroll flag is consumed here: when it is set, the click only clears it and returns,
        ' so exactly one click after scrolling is ignored.
        If BAR_Global.ScrollenAktiv = True Then
            BAR_Global.ScrollenAktiv = False
            Return
        End If

        ' Without an active row there are no AZNR/BNR/KTR cells to read, so no dialog is shown.
        If REANZ.ActiveRow Is Nothing Then
            Return
        End If

        ' ASKText is emptied before the items are put, so no entry from a previous dialog is
        ' carried over into this one.
        BAR_Global.ASKText = ""
        ' A blank KTR or a KTR of "0" counts as no cost unit and is left out of the text. For
        ' example, AZNR 12, BNR 4711 and KTR 0 give '12 · 4711', while KTR 3 gives '12 · 4711 ·
        ' 3'.
        If (iBSStr(REANZ.ActiveRow.Cells("KTR").Value).Trim = "") Or (iBSStr(REANZ.ActiveRow.Cells("KTR").Value).Trim = "0") Then
            PutItemID(BAR_Global.ASKText, "T0", "Sollen die Vorlaufdaten aus der Rechnung '" & iBSStr(REANZ.ActiveRow.Cells("AZNR").Value).Trim & " · " & iBSStr(REANZ.ActiveRow.Cells("BNR").Value).Trim & "' wieder hergestellt werden?")
        Else
            PutItemID(BAR_Global.ASKText, "T0", "Sollen die Vorlaufdaten aus der Rechnung '" & iBSStr(REANZ.ActiveRow.Cells("AZNR").Value).Trim & " · " & iBSStr(REANZ.ActiveRow.Cells("BNR").Value).Trim & " · " & iBSStr(REANZ.ActiveRow.Cells("KTR").Value).Trim & "' wieder hergestellt werden?")
        End If

        ' Only T0 carries text. T1 to T5 are set explicitly to empty so the dialog has every text
        ' item present.
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")

        ' Only two buttons are filled, B0 "OK" and B1 "Abbruch". The check below treats
        ' DollarStatus 1 as the OK answer.
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")

        PutItemID(BAR_Global.ASKText, "BI", "?")
        ' DollarStatus is reset before ASK, so a 1 left over from an earlier dialog cannot be
        ' taken as this confirmation.
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()

        'wenn OK, dann..
        If BAR_Global.DollarStatus = 1 Then
            ' If restoring fails and the row is expanded, the row is only collapsed and nothing is
            ' retried. Otherwise the confirmed row is expanded and L_LESE_RN is called once more
            ' for it. A second failure is reported.
            Try
                ' AZNR is passed as an integer through iBSInt and KTR as a trimmed string. These
                ' are the same cell values shown in the question.
                L_LESE_RN(iBSInt(REANZ.ActiveRow.Cells("AZNR").Value), iBSStr(REANZ.ActiveRow.Cells("KTR").Value).Trim)
            Catch ex As Exception
                If REANZ.ActiveRow.Expanded Then
                    REANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                Else
                    ' Die (akt.) Gruppe auseinander ziehen
                    REANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    ' The retry reads AZNR and KTR from REANZ.ActiveRow again, after the expand
                    ' action has run on it.
                    Try
                        L_LESE_RN(iBSInt(REANZ.ActiveRow.Cells("AZNR").Value), iBSStr(REANZ.ActiveRow.Cells("KTR").Value).Trim)
                    Catch ex2 As Exception
                        Dim st As New StackTrace()
                        Dim af As New Fehlermeldung(st, ex2, False, "")
                    End Try
                End If

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs when REANZ gets its layout. It shows a status text, applies zebra or solid styling, and
    ''' puts the five shown columns into one group row. Then it applies active-row colours, the
    ''' saved layout and the translation, in that order.
    ''' </summary>
    Private Sub REANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles REANZ.InitializeLayout
        iBS_SetStatusText("Aufbereiten ...")
        ' Refresh repaints the form so the "Aufbereiten ..." status text is visible while the
        ' layout work below runs.
        Me.Refresh()

        ' With zebra styling on, the row colours come from iBSuGrid_InitFarben using two colour
        ' pairs, and the per-column colours below are skipped. With zebra off, solid borders are
        ' drawn and each column sets its own colours.
        If BAR_Global.ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(REANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V2, BAR_Global.POANZ_FARBE_H2)
        Else
            REANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            REANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            REANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            ' Band 0 gets one level and a single group "T1" whose header is hidden. Every column
            ' is put into T1 at level 0, so all visible columns lie in one row.
            With e.Layout.Bands(0)

                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                ' ShowEmptyRows fills the unused area of the grid with blank rows.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' At most one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnCellActivate
                REANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                REANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                REANZ.DisplayLayout.Override.DefaultRowHeight = 25

                ' Letzte (einzeln stehende) Spalte in die 2.Reihe "verschieben"
                .Columns("BUCH").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                .Columns("BUCH").Group = .Groups("T1")
                .Columns("BUCH").Level = 0

                ' Every column is disabled first. Only BUCH is switched back to AllowEdit, so its
                ' cell button stays clickable while the data cells cannot be edited.
                For Each col As UltraGridColumn In .Columns
                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    col.Group = .Groups("T1")
                    ' Keys are matched in lower case, so "AZNR" and "aznr" both reach the same
                    ' case. Any key not listed falls to Case Else and is hidden and removed from
                    ' the column chooser.
                    Select Case col.Key.ToLower
                        Case "aznr"
                            ' The header shows the row count of dtKABPRA when the layout is built;
                            ' with 7 rows it reads "RG [7]".
                            col.Header.Caption = "RG [" & dtKABPRA.Rows.Count & "]"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "bnr"
                            col.Header.Caption = "Beleg-Nr."
                            col.Width = 70
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "text"
                            col.Header.Caption = "Bezeichnung"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case "ktr"
                            col.Header.Caption = "Ktr."
                            col.Width = 30
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If BAR_Global.ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                                col.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                            End If
                            ' KTR is the only visible column with row filtering enabled.
                            col.AllowRowFiltering = DefaultableBoolean.True
                            col.Level = 0

                        Case "buch"
                            col.Header.Caption = ""
                            col.Header.Appearance.Image = My.Resources.foldr_16
                            col.Header.Appearance.ImageHAlign = HAlign.Center
                            col.Header.ToolTipText = "Klick: Diese Rechnung wird verbucht."
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            col.Width = 30
                            ' AllowEdit overrides the Disabled activation set at the top of the
                            ' loop, which is what makes the BUCH button usable.
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            col.CellAppearance.TextHAlign = HAlign.Center
                            col.CellButtonAppearance.Image = My.Resources.foldr_16
                            col.CellButtonAppearance.ImageHAlign = HAlign.Center
                            ' With zebra off, BUCH is drawn black on light yellow, while the other
                            ' visible columns use the OZANZ colour pair.
                            If BAR_Global.ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = Color.Black
                                col.CellAppearance.BackColor = Color.LightYellow
                            End If
                            col.AllowRowFiltering = DefaultableBoolean.False
                            col.Level = 0

                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next col
            End With

            ' The visible order is set explicitly: AZNR 0, BNR 1, TEXT 2, KTR 3, BUCH 4. If any of
            ' these keys is missing, the exception is reported and the handler returns. That skips
            ' the active-row colours, the saved layout and the translation.
            Dim LayoutIndex As Integer = 0
            e.Layout.Bands(0).Columns("AZNR").Header.VisiblePosition = LayoutIndex : LayoutIndex += 1
            e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = LayoutIndex : LayoutIndex += 1
            e.Layout.Bands(0).Columns("TEXT").Header.VisiblePosition = LayoutIndex : LayoutIndex += 1
            e.Layout.Bands(0).Columns("KTR").Header.VisiblePosition = LayoutIndex : LayoutIndex += 1
            e.Layout.Bands(0).Columns("BUCH").Header.VisiblePosition = LayoutIndex : LayoutIndex += 1


        Catch ex As Exception
            Dim x As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(x, ex)
            Return
        End Try

        ' Active-row colours are set only in zebra mode, and for every band, not just band 0.
        If BAR_Global.ZEBRA_EIN = True Then
            Try
                For Each bnd As UltraGridBand In REANZ.DisplayLayout.Bands
                    With bnd.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim x As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
                Dim f As Fehlermeldung = New Fehlermeldung(x, ex)
                Return
            End Try
        End If

        ' Gespeicherten Zustand laden
        If REANZ.iBSLayoutVerwalten Then REANZ.iBSLayoutLaden()

        'Translation
        iBSTranslate.iBSTranslateGrid(REANZ)

    End Sub

    ''' <summary>
    ''' Sets the active state of sheet _bnr for the current firm and project. "T" sets AKTIV_KZ true
    ''' and MKZ 3; any other value sets AKTIV_KZ false, and MKZ 3 unless the value is "F", which
    ''' gives -3.
    ''' </summary>
    Private Sub L_UP_BLA(ByVal _bnr As String, ByVal _akt As String)
        Dim cmdKABMEK As Odbc.OdbcCommand = New Odbc.OdbcCommand

        Try
            cmdKABMEK.Connection = cnnPGMKAIBS
            ' The row is selected by FIRMA (PR_FIRMA), PROJEKT (PROJEKT_NR) and BLATT (_bnr). Only
            ' the first returned row is changed later.
            cmdKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ?  AND BLATT = ?"
            cmdKABMEK.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdKABMEK.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdKABMEK.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _bnr
            cmdKABMEK.CommandType = CommandType.Text
            ' The select command is set on daKABMEK, and the same adapter later writes dtKABMEK
            ' back with Update.
            daKABMEK.SelectCommand = cmdKABMEK
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
            ' If no KABMEK row exists for the sheet, the method returns before any flag is set or
            ' KABMED is touched.
            If dtKABMEK.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim x As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(x, ex)
        Finally
            If Not cmdKABMEK Is Nothing Then cmdKABMEK.Dispose()
        End Try


        If _akt = "T" Then
            dtKABMEK.Rows(0).Item("AKTIV_KZ") = iBSDBBool(True)
        Else
            dtKABMEK.Rows(0).Item("AKTIV_KZ") = iBSDBBool(False)
        End If

        ' For example, _akt "T" gives AKTIV_KZ true and MKZ 3, and _akt "F" gives false and -3.
        Dim Wert As Integer = 3
        If _akt = "F" Then
            Wert = -3
        End If

        ' Markieren, Blatt ist vorhanden...
        Dim cmdKABMED As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Try
            cmdKABMED.Connection = cnnPGMKAIBS
            cmdKABMED.Parameters.Clear()
            ' The update sets MKZ on every KABMED row of this firm, project and sheet. It runs
            ' directly on the connection, not through a data adapter.
            cmdKABMED.CommandText = "UPDATE KABMED SET MKZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
            cmdKABMED.Parameters.Add("MKZ", Odbc.OdbcType.Int).Value = Wert
            cmdKABMED.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdKABMED.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdKABMED.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _bnr
            cmdKABMED.CommandType = CommandType.Text
            ' Exceptions from this update are caught without a message, and the KABMEK write below
            ' still runs.
            cmdKABMED.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            If Not cmdKABMED Is Nothing Then cmdKABMED.Dispose()
        End Try
        Try
            ' Update writes the changed AKTIV_KZ of the first row back to KABMEK. A failure is
            ' reported through Fehlermeldung.
            daKABMEK.Update(dtKABMEK)
        Catch ex As Exception
            Dim x As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(x, ex)
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Loads the KASBKR rows of AppVar.FIRMA into a two-column KEY/BEZ table and binds it to
    ''' DD_BKR. The default value is bkr_1.
    ''' </summary>
    Private Sub L_HOLE_BK()

        ' The dropdown is detached from its old table before the new one is built.
        DD_BKR.DataSource = Nothing

        Dim bkrDT As New DataTable
        Dim cmdKASBKR As Odbc.OdbcCommand = New Odbc.OdbcCommand

        Try

            cmdKASBKR.Parameters.Clear()
            cmdKASBKR.Connection = cnnPGMKAIBS
            ' Sorting by JAHR and then BKR makes the first row the lowest BKR of the earliest
            ' year, which becomes the default key.
            cmdKASBKR.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? ORDER BY JAHR ASC, BKR ASC"
            cmdKASBKR.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmdKASBKR.CommandType = CommandType.Text
            daKASBKR.SelectCommand = cmdKASBKR

            'Daten Lesen
            dtKASBKR = New DataTable
            daKASBKR.Fill(dtKASBKR)
            ' When the firm has no KASBKR rows, an information dialog with only an OK button is
            ' shown, and then L_ENDE is called.
            If dtKASBKR.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Es sind 'noch' keine Belegkreise vorhanden!")
                PutItemID(BAR_Global.ASKText, "T1", "Bitte zuerst anlegen (-->Programme-->Stammdaten-->Belegkreise)")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                L_ENDE()
            End If
            ' KEY combines year and number as "JAHR.BKR" through iBSInt; JAHR 7 and BKR 12 give
            ' "7.12". BEZ holds the trimmed description.
            bkrDT.Columns.Add("KEY", GetType(System.String))
            bkrDT.Columns.Add("BEZ", GetType(System.String))
            For Each rowKASBKR As DataRow In dtKASBKR.Rows
                ' bkr_1 is filled only while it is empty, so it keeps the first key read and is
                ' not replaced when the method runs again.
                If bkr_1 = "" Then bkr_1 = iBSInt(rowKASBKR("JAHR")) & "." & iBSInt(rowKASBKR("BKR"))
                bkrDT.Rows.Add(iBSInt(rowKASBKR("JAHR")) & "." & iBSInt(rowKASBKR("BKR")), iBSStr(rowKASBKR("BEZ")).Trim)
            Next

        Catch ex As Exception
            Dim x As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(x, ex)
        Finally
            If Not cmdKASBKR Is Nothing Then cmdKASBKR.Dispose()
        End Try

        'DDS zuweisen
        DD_BKR.DataSource = bkrDT
        ' The dropdown shows BEZ and returns KEY as its value.
        DD_BKR.DisplayMember = "BEZ"
        DD_BKR.ValueMember = "KEY"
        'Defaultwert zuweisen
        DD_BKR.Value = bkr_1

    End Sub

    ''' <summary>
    ''' Shows only the BEZ column of DD_BKR, 400 wide, without column headers. All other columns are
    ''' hidden.
    ''' </summary>
    Private Sub DD_BKR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_BKR.InitializeLayout
        Try
            Dim bnd As UltraGridBand = e.Layout.Bands(0)
            DD_BKR.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_BKR.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            bnd.ColHeadersVisible = False
            For Each col As UltraGridColumn In bnd.Columns
                col.Header.Appearance.TextVAlign = VAlign.Middle
                col.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                col.CellAppearance.TextVAlign = VAlign.Middle
                Select Case col.Key.ToLower
                    Case "bez"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 400
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        col.Hidden = True
                End Select
            Next
            'Reihenfolge_d_Felder
            Dim iLayIndex As Int32 = -1
            ' The counter starts at -1 and is increased before use, so BEZ gets visible position
            ' 0.
            iLayIndex = iLayIndex + 1 : e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = iLayIndex

        Catch ex As Exception
            Dim x As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(x, ex)
            Exit Sub


        End Try
    End Sub

End Class
