' Handles the BLANZ sheet-selection grid and loads per-user form settings from the KAVOR table. In
' BLANZ the user ticks the MAR checkbox of a row and presses Enter, which copies that row's BNR
' into BNR_NEU. BLANZ_InitializeLayout shows only the MAR, BNR and TEX columns, in that order.
' L_HOLE_VG and L_HOLE_REF both query KAVOR through the shared daKAVOR adapter and dtKAVOR table,
' so each call replaces what the previous one loaded. Each reads or creates one row per program
' name and user, whose DRVOR column holds a keyed settings string written with PutItemID and read
' with GetItemID.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms.SystemInformation
Imports System.Threading
Imports Microsoft.Win32
Imports System.Data.Odbc

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel


Partial Friend Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Keyboard handling for BLANZ: Enter (key code 13) picks the marked sheet, and Space (key code
    ''' 32) toggles the mark of the active row.
    ''' </summary>
    Private Sub BLANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BLANZ.KeyDown

        Select Case e.KeyValue

            ' Rows are scanned in grid order, and the handler leaves at the first row whose MAR
            ' cell is True.
            Case 13

                '~~~> Auswahl

                For Each dRowG As UltraGridRow In BLANZ.Rows
                    ' Only the first marked row is used; any further marked rows are ignored. With
                    ' Option Strict Off this comparison is late-bound on the cell value.
                    If dRowG.Cells("MAR").Value = True Then
                        BNR_NEU.Value = dRowG.Cells("BNR").Value
                        BNR_NEU.Focus()
                        Exit Sub
                    End If
                Next

                '~~~> Ausgabe kann nicht kopiert werden
                ASKText = ""
                ' Reached only when no row is marked. ASKText is reset first, then filled with one
                ' message line and a single OK button caption before ASK is called.
                GL.UFModule.PutItemID(ASKText, "T0", "Kein markiertes Blatt gefunden!")
                GL.UFModule.PutItemID(ASKText, "T1", "")
                GL.UFModule.PutItemID(ASKText, "T2", "")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "I")

                ' DollarStatus is set to 0 right before ASK is called.
                DollarStatus = 0
                ASK()

                e.Handled = True

            Case Keys.End


            ' Space flips MAR on the active row only, whatever other rows are marked, so several
            ' rows can be marked at once.
            Case 32

                ' With no active row there is nothing to toggle, and the key is not marked
                ' handled.
                If BLANZ.ActiveRow Is Nothing Then Exit Select
                If BLANZ.ActiveRow.Cells("MAR").Value = True Then
                    BLANZ.ActiveRow.Cells("MAR").Value = False
                Else
                    BLANZ.ActiveRow.Cells("MAR").Value = True
                End If

                ' Leaves cell edit mode after the value is set in code, so the checkbox is not
                ' left in an editing state.
                BLANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                e.Handled = True


        End Select


    End Sub

    ''' <summary>
    ''' Fires when BLANZ gets its data source. It puts all columns of band 0 into one group, formats
    ''' MAR, BNR and TEX, hides every other column, and then applies the active-row colours, the
    ''' saved layout and translation.
    ''' </summary>
    Private Sub BLANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BLANZ.InitializeLayout

        iBS_SetStatusText("Aufbereiten ...")
        Refresh()

        ' With ZEBRA_EIN set, the four POANZ colours go to iBSuGrid_InitFarben. Otherwise plain
        ' solid cell and row borders are used, and the TLANZ colours are set per column below.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(BLANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try

            Dim dBandG As Infragistics.Win.UltraWinGrid.UltraGridBand
            Dim intZaehlerG As Integer

            ' Only band 0 is configured. LevelCount 1 and the single group "T1" place every column
            ' on one row of one hidden group header.
            dBandG = e.Layout.Bands(0)
            dBandG.LevelCount = 1


            dBandG.Groups.Clear()

            dBandG.GroupHeadersVisible = False

            dBandG.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True

            '~~~ Spaltenbreite
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            '~~~ Leere Zeilen anzeigen.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver

            ' At most one row can be selected at a time. Marking sheets goes through the MAR
            ' checkboxes instead, so several sheets can still be marked.
            e.Layout.Override.MaxSelectedRows = 1

            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never  'http://devsupport.infragistics.com/hc/en-us/articles/360001198903-Ink-Buttons-What-are-they-Why-do-I-see-them-

            ' MAR is looked up by key before the loop. If the column is missing, this throws into
            ' the Catch below.
            dBandG.Columns("MAR").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
            dBandG.Columns("MAR").Group = dBandG.Groups("T1")
            dBandG.Columns("MAR").Level = 0

            BLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            BLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            BLANZ.DisplayLayout.Override.DefaultRowHeight = 25

            '~~~ Spalten Formatierung

            Dim stmpg As String

            Dim colEnumeratorG As ColumnEnumerator
            colEnumeratorG = dBandG.Columns.GetEnumerator

            While colEnumeratorG.MoveNext()

                With colEnumeratorG.Current

                    ' Every column is first made non-editable and placed in group T1. Only the
                    ' "mar" case below sets AllowEdit again.
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    .Group = dBandG.Groups("T1")

                    ' Keys are matched in lower case, so "MAR", "Mar" and "mar" all reach the same
                    ' case.
                    stmpg = .Key.ToLower
                    Select Case stmpg

                        Case "mar"

                            .Header.Caption = ""
                            .Header.Appearance.Image = My.Resources.opts_16
                            .Header.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            .Header.ToolTipText = "Aktiviert: Dieses Blatt wird kopiert."

                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                            .Width = 20
                            ' The checkbox is the only editable cell and the only column with
                            ' TabStop set, so keyboard focus moves only through the MAR cells.
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

                            .CellAppearance.TextHAlign = HAlign.Left

                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0
                            .TabStop = True

                        Case "bnr"

                            .Header.Caption = "Nr."
                            .Width = 50

                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left

                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        Case "tex"

                            .Header.Caption = "Bezeichnung"
                            .Width = 200
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                .CellAppearance.ForeColor = TLANZ_FARBE_V
                                .CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0


                        ' Any column other than mar, bnr and tex is hidden and cannot be brought
                        ' back through the column chooser.
                        Case Else

                            .Hidden = True
                            .ExcludeFromColumnChooser = ExcludeFromColumnChooser.True


                    End Select

                End With
            End While


            ' The counter gives visible positions 0, 1 and 2 to MAR, BNR and TEX. A missing key
            ' throws and ends the handler through the Catch.
            intZaehlerG = 0
            e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = intZaehlerG
            intZaehlerG += 1
            e.Layout.Bands(0).Columns("BNR").Header.VisiblePosition = intZaehlerG
            intZaehlerG += 1
            e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = intZaehlerG
            intZaehlerG += 1

        Catch ex As Exception

            ' Any exception creates a GL.Fehlermeldung from the current stack trace and the
            ' exception, then leaves the handler. The active-row colours, layout loading and
            ' translation below are then skipped.
            Dim aha As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
            Exit Sub

        End Try


        ' In zebra mode the active-row colours come from AKT_ZEILE_V and AKT_ZEILE_H and are set
        ' on every band's Override, not just band 0.
        If ZEBRA_EIN Then

            Try

                Dim DSA As BandEnumerator, DSA1 As UltraGridBand
                DSA = BLANZ.DisplayLayout.Bands.GetEnumerator

                While DSA.MoveNext
                    DSA1 = DSA.Current

                    With DSA1.Override

                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    End With
                End While

            Catch ex As Exception
                Dim aha As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                Exit Sub
            End Try

        End If

        ' The saved layout is loaded only when layout management is on, and only after the
        ' formatting above has run.
        If BLANZ.iBSLayoutVerwalten = True Then
            BLANZ.iBSLayoutLaden()
        End If

        '~~~ 20150703 Sprachanpassung
        GL.iBSTranslate.iBSTranslateGrid(BLANZ)

    End Sub

    ''' <summary>
    ''' Sets up the four grids from AppVar, then reads this form's KAVOR row for the current user.
    ''' From it, it restores the window state or size and position, the menu check marks and the
    ''' three splitter distances. A missing row is first created with defaults.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' All four grids get the same company, program, user, layout name "STANDARD", connection
        ' string and layout flag. PRANZ is also hidden.
        PRANZ.iBSFirma = AppVar.FIRMA
        PRANZ.iBSProgramm = Me.Name
        PRANZ.iBSBenutzer = AppVar.BENUTZER
        PRANZ.iBSLayoutName = "STANDARD"
        PRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        PRANZ.Hide()

        '~~~ 20130119
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        MEANZ.iBSFirma = AppVar.FIRMA
        MEANZ.iBSProgramm = Me.Name
        MEANZ.iBSBenutzer = AppVar.BENUTZER
        MEANZ.iBSLayoutName = "STANDARD"
        MEANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MEANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        BLANZ.iBSFirma = AppVar.FIRMA
        BLANZ.iBSProgramm = Me.Name
        BLANZ.iBSBenutzer = AppVar.BENUTZER
        BLANZ.iBSLayoutName = "STANDARD"
        BLANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BLANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' The command is disposed in the Finally block below, on both the success path and the
        ' error path.
        Dim cmdReadB As New System.Data.Odbc.OdbcCommand
        With cmdReadB

            cmdReadB.Parameters.Clear()

            Try

                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER


                .CommandType = CommandType.Text

                ' dtKAVOR is cleared before filling because the same table is also filled by
                ' L_HOLE_REF.
                daKAVOR.SelectCommand = cmdReadB
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                ' The builder derives insert, update and delete commands from the SELECT. This
                ' lets daKAVOR.Update write a new row back. Passing True uses column names as
                ' parameter names.
                Dim cmb As System.Data.Odbc.OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cmb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cmb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cmb.GetDeleteCommand(True)

                Dim xxx As String = ""
                ' A second Fill runs here. When it returns 0 rows, a default settings string is
                ' built and saved as a new row for this program and user.
                If daKAVOR.Fill(dtKAVOR) = 0 Then

                    Dim DATZ_ROW As System.Data.DataRow
                    DATZ_ROW = dtKAVOR.NewRow

                    GL.UFModule.PutItemID(xxx, "tsm_TT", "T")
                    GL.UFModule.PutItemID(xxx, "SPLITTER_HOR", "100")
                    GL.UFModule.PutItemID(xxx, "SPLITTER_HOU", "320")
                    GL.UFModule.PutItemID(xxx, "SPLITTER_VER", "300")

                    GL.UFModule.PutItemID(xxx, "X_POS", "0")
                    GL.UFModule.PutItemID(xxx, "Y_POS", "0")

                    GL.UFModule.PutItemID(xxx, "ME_X", "690")
                    GL.UFModule.PutItemID(xxx, "ME_Y", "900")
                    GL.UFModule.PutItemID(xxx, "MERKER_MAX", "F")

                    ' The whole keyed string goes into the single DRVOR column. PROGRAMM and
                    ' BENUTZER identify the row that the SELECT above looks for.
                    DATZ_ROW.Item("DRVOR") = xxx
                    DATZ_ROW.Item("PROGRAMM") = Me.Name
                    DATZ_ROW.Item("BENUTZER") = AppVar.BENUTZER

                    dtKAVOR.Rows.Add(DATZ_ROW)
                    daKAVOR.Update(dtKAVOR)

                Else

                    ' Only the first returned row is used, even if the query returns more.
                    xxx = dtKAVOR.Rows(0).Item("DRVOR")

                End If

                ' Fenster größer
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "MERKER_MAX")) = "T" Then

                    ' When maximized, the size, X_POS and Y_POS are not read, so X_POS and Y_POS
                    ' keep the values they held before this call.
                    Me.WindowState = FormWindowState.Maximized

                Else

                    ' On Screen Positionieren

                    Dim meX As Integer = 690
                    Dim meY As Integer = 900

                    ' The stored width and height fall back to 690 and 900 when parsing fails or
                    ' the value is below 200. For example, ME_X "150" becomes 690, while ME_X
                    ' "800" stays 800.
                    Try
                        meX = GL.GLModule.iBSInt(GL.UFModule.GetItemID(xxx, "ME_X"))
                        meY = GL.GLModule.iBSInt(GL.UFModule.GetItemID(xxx, "ME_Y"))

                        If meX < 200 Then meX = 690
                        If meY < 200 Then meY = 900

                    Catch ex As Exception
                        meX = 690
                        meY = 900
                    End Try

                    ' X_POS and Y_POS are class fields, so the screen test below sees the values
                    ' set here.
                    X_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(xxx, "X_POS"))
                    Y_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(xxx, "Y_POS"))

                    ' An X_POS of 0 ignores Y_POS and centres the form. Any other value sets both
                    ' the position and the size in one call.
                    If X_POS = 0 Then Me.StartPosition = FormStartPosition.CenterScreen Else Me.SetDesktopBounds(X_POS, Y_POS, meX, meY)

                End If

                ' Anzahl der vorhandenen Monitore ermitteln
                Dim screens() As Screen = Screen.AllScreens
                Dim onScreen As Boolean = False
                Dim allM As String = ""

                ' The window counts as off screen only when X_POS exceeds the right edge, or
                ' Y_POS the bottom edge, of every screen in the list. The loop stops at the
                ' first screen that holds the position.
                For Each scr As Screen In screens
                    ' allM collects the device names of the screens checked until the loop stops.
                    allM = allM + scr.DeviceName
                    Dim scrWidth As Integer = scr.Bounds.Right
                    Dim scrHeight As Integer = scr.Bounds.Bottom

                    ' Test ob die Position auf diesem Monitor liegt
                    If X_POS <= scrWidth And Y_POS <= scrHeight Then
                        onScreen = True
                        Exit For
                    End If
                Next

                ' Ist das Fenster Ausserhalb des sichtbaren Raumes wird es auf die erste Bildschirmposition
                ' zurückgestellt
                If onScreen = False Then
                    ' StartMerker is False only while tsm_NORM is clicked in code and is set back
                    ' to True afterwards.
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If

                ' Each check mark is restored from a "T" value. An empty value gives that item's
                ' default: unchecked for tsm_SCHRIST, tsm_KOBLA and tsm_POLI, checked for tsm_NFE
                ' and tsm_TT. Any other value unchecks the item.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "tsm_SCHRIST")) = "T" Then
                        tsm_SCHRIST.Checked = True
                        ' When tsm_SCHRIST is restored as checked, L_SCHRIST is also run.
                        L_SCHRIST()
                    Else
                        tsm_SCHRIST.Checked = False
                    End If
                End If

                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "tsm_KOBLA")) = "" Then
                    tsm_KOBLA.Checked = False
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "tsm_KOBLA")) = "T" Then
                        tsm_KOBLA.Checked = True
                    Else
                        tsm_KOBLA.Checked = False
                    End If
                End If

                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "tsm_POLI")) = "" Then
                    tsm_POLI.Checked = False
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "tsm_POLI")) = "T" Then
                        tsm_POLI.Checked = True
                    Else
                        tsm_POLI.Checked = False
                    End If
                End If

                ' AUFSETZEN "R" checks tsm_AUF_PRANZ. Any other value, including empty, checks
                ' tsm_AUF_OZANZ. The other item is not unchecked here.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "AUFSETZEN")) = "R" Then
                    tsm_AUF_PRANZ.Checked = True
                Else
                    tsm_AUF_OZANZ.Checked = True
                End If

                ' Unlike the three items above, an empty tsm_NFE or tsm_TT value leaves the item
                ' checked.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "tsm_NFE")) = "" Then
                    tsm_NFE.Checked = True
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "tsm_NFE")) = "T" Then
                        tsm_NFE.Checked = True
                    Else
                        tsm_NFE.Checked = False
                    End If
                End If

                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "tsm_TT")) = "" Then
                    tsm_TT.Checked = True
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "tsm_TT")) = "T" Then
                        tsm_TT.Checked = True
                    Else
                        tsm_TT.Checked = False
                    End If
                End If

                ' Each splitter distance falls back to its default, 100, 320 or 300, when the
                ' stored value is 0 or cannot be converted.
                Dim xxiM As Integer = 0

                Try
                    xxiM = GL.GLModule.iBSInt(GL.UFModule.GetItemID(xxx, "SPLITTER_HOR"))
                    If xxiM = 0 Then xxiM = 100
                Catch ex As Exception
                    xxiM = 100
                End Try
                SPLITTER_HOR.SplitterDistance = xxiM

                Try
                    xxiM = GL.GLModule.iBSInt(GL.UFModule.GetItemID(xxx, "SPLITTER_HOU"))
                    If xxiM = 0 Then xxiM = 320
                Catch ex As Exception
                    xxiM = 320
                End Try
                SPLITTER_HOU.SplitterDistance = xxiM

                Try
                    xxiM = GL.GLModule.iBSInt(GL.UFModule.GetItemID(xxx, "SPLITTER_VER"))
                    If xxiM = 0 Then xxiM = 300
                Catch ex As Exception
                    xxiM = 300
                End Try

                ' A large vertical splitter distance is reduced only for a maximized form. For
                ' example, 1500 with MERKER_MAX "T" becomes 850, while 1500 with "F" stays 1500.
                If xxiM > 1400 And GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "MERKER_MAX")) = "T" Then xxiM = 850
                SPLITTER_VER.SplitterDistance = xxiM

                SPLITTER_HOR.BorderStyle = BorderStyle.FixedSingle
                SPLITTER_HOU.BorderStyle = BorderStyle.FixedSingle
                SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

            Catch ex As Exception
                ' Any failure in the load or restore steps ends the method without a message.
                ' Steps not yet reached keep their current values.
                Exit Sub
            Finally
                ' The Finally block disposes the read command whether the method ends normally or
                ' through the Catch.
                If cmdReadB IsNot Nothing Then cmdReadB.Dispose()
            End Try

        End With

    End Sub


    ''' <summary>
    ''' Reads ten reference entries, Projekt_0 to Projekt_9, from the KAVOR row stored under the
    ''' program name KABEK218 for the current user and puts them into PROREF(0) to PROREF(9). If no
    ''' such row exists, it first saves one with ten empty entries.
    ''' </summary>
    Private Sub L_HOLE_REF()
        'wie in KSTLISTZ30

        Dim cmdRead As New System.Data.Odbc.OdbcCommand

        With cmdRead

            cmdRead.Parameters.Clear()

            Try
                .Connection = cnnPGMKAIBS

                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                ' The program name is fixed to "KABEK218" instead of Me.Name, so this reads
                ' another program's settings row for the same user.
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABEK218"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

                .CommandType = CommandType.Text

                daKAVOR.SelectCommand = cmdRead
                ' This refills the shared dtKAVOR and rebinds daKAVOR. After this call they no
                ' longer hold the row loaded by L_HOLE_VG.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim cmd1 As System.Data.Odbc.OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cmd1.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cmd1.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cmd1.GetDeleteCommand(True)

                Dim xxx As String = ""
                ' Unlike L_HOLE_VG, the missing-row case is decided by the table's row count after
                ' a single Fill.
                If dtKAVOR.Rows.Count = 0 Then

                    Dim DATZ_ROW As System.Data.DataRow
                    DATZ_ROW = dtKAVOR.NewRow

                    GL.UFModule.PutItemID(xxx, "Projekt_0", "")
                    GL.UFModule.PutItemID(xxx, "Projekt_1", "")
                    GL.UFModule.PutItemID(xxx, "Projekt_2", "")
                    GL.UFModule.PutItemID(xxx, "Projekt_3", "")
                    GL.UFModule.PutItemID(xxx, "Projekt_4", "")
                    GL.UFModule.PutItemID(xxx, "Projekt_5", "")
                    GL.UFModule.PutItemID(xxx, "Projekt_6", "")
                    GL.UFModule.PutItemID(xxx, "Projekt_7", "")
                    GL.UFModule.PutItemID(xxx, "Projekt_8", "")
                    GL.UFModule.PutItemID(xxx, "Projekt_9", "")

                    DATZ_ROW.Item("DRVOR") = xxx
                    DATZ_ROW.Item("PROGRAMM") = "KABEK218"
                    DATZ_ROW.Item("BENUTZER") = AppVar.BENUTZER

                    dtKAVOR.Rows.Add(DATZ_ROW)
                    daKAVOR.Update(dtKAVOR)

                Else

                    xxx = dtKAVOR.Rows(0).Item("DRVOR")

                End If

                Try

                    ' Each entry is trimmed, so a stored value of " P1 " ends up in PROREF as
                    ' "P1".
                    PROREF(0) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "Projekt_0")).Trim
                    PROREF(1) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "Projekt_1")).Trim
                    PROREF(2) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "Projekt_2")).Trim
                    PROREF(3) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "Projekt_3")).Trim
                    PROREF(4) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "Projekt_4")).Trim
                    PROREF(5) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "Projekt_5")).Trim
                    PROREF(6) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "Projekt_6")).Trim
                    PROREF(7) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "Projekt_7")).Trim
                    PROREF(8) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "Projekt_8")).Trim
                    PROREF(9) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(xxx, "Projekt_9")).Trim

                Catch ex As Exception
                    Dim aha As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                    Exit Sub
                Finally

                End Try

            Catch ex As Exception
                ' On failure a GL.Fehlermeldung is created from the stack trace and exception, and
                ' PROREF keeps whatever values it already held.
                Dim aha As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex)
                Exit Sub
            Finally
                ' The read command is disposed whether the method ends normally or by leaving
                ' through one of the Catch blocks.
                If cmdRead IsNot Nothing Then cmdRead.Dispose()
            End Try

        End With

    End Sub

End Class
