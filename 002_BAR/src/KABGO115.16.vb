' Configures and fills the controls of a form that shows positions in the OZANZ grid. When OZANZ's
' layout is initialized, it sets the grid style, picks the font size from the menu, and decides
' which columns show, where they sit and whether they can be edited. It then tints rows according
' to the result of KAS113_LSHIFT, translates the grid and loads any saved layout. L_HOLE_KA reads
' KABKOA rows into a two-column key/label table bound to KA_UEB, whose layout handler shows only
' the label column. L_HOLE_PA reads KABPOA rows and calls L_ANL_PA when none exist. Every Catch
' here reports the error through Fehlermeldung with the current stack trace and does not rethrow
' it.
Option Explicit On
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc

Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports GL.iBSTranslate
Imports BAR.KAS113
Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when OZANZ's layout is initialized. All column setup depends on the columns MARK, DROZ,
    ''' LVME, DIMA, KURZ, GEWA and OZ__ being present in the bound data.
    ''' </summary>
    Private Sub OZANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles OZANZ.InitializeLayout
        Dim band As UltraGridBand
        Dim bandEnumerator As ColumnEnumerator
        Dim column As UltraGridColumn
        Dim pos As Integer
        Dim k5 As String
        Dim k4 As String
        Dim k3 As String
        Dim k2 As String
        Dim k1 As String
        Dim kind As String
        Dim kenn As String

        Dim override As UltraGridOverride

        iBS_SetStatusText("Aufbereiten Positionsanzeige...")
        ' Refresh repaints the form so the status text shows before the slower layout work starts.
        Me.Refresh()

        ' With ZEBRA_EIN set, cell colours come from iBSuGrid_InitFarben, and the per-column
        ' colour branches below stay empty. Without it, the grid gets solid borders, and each
        ' visible column sets its own TLANZ colours later.
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(OZANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            OZANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            band = e.Layout.Bands(0)
            ' A single level and the one group T1 with its header hidden place every column in one
            ' row under one invisible group. The loop below assigns each column to T1 at level 0.
            band.LevelCount = 1

            band.Groups.Clear()
            band.GroupHeadersVisible = False

            band.Groups.Add("T1")

            band.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ExtendFirstColumn

            e.Layout.Override.RowSelectorStyle = HeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' 9999 is the upper bound on rows that can be selected at once. Extended row selection
            ' is switched on further down.
            e.Layout.Override.MaxSelectedRows = 9999
            e.Layout.Override.ShowInkButton = ShowInkButton.Always

            ' The right-hand ActiveCellBorderThickness is a member of this form. It is reused
            ' below for the selection overlay, so both borders have the same thickness.
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

            OZANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            OZANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            OZANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight

            ' ozanz_zh is also tested in the KURZ column branch: any row height above 30 turns on
            ' multiline cells there.
            OZANZ.DisplayLayout.Override.DefaultRowHeight = ozanz_zh
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            OZANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            e.Layout.Override.SelectTypeRow = SelectType.Extended
            e.Layout.Override.CellClickAction = CellClickAction.CellSelect


            ' The first checked item in the order tsm_09, tsm_10, tsm_11, tsm_12 decides the font
            ' size, and 8 points applies when none is checked. For example, if tsm_10 and tsm_12
            ' are both checked, the size is 10.
            If tsm_09.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
            ElseIf tsm_10.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
            ElseIf tsm_11.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
            ElseIf tsm_12.Checked = True Then
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
            Else
                OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
            End If

            band.Columns("MARK").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
            band.Columns("MARK").Group = band.Groups("T1")
            band.Columns("MARK").Level = 0

            ' Each column is first set to Disabled and placed in T1. The Select Case then
            ' overrides this per key, compared in lower case so the key's casing in the data
            ' source does not matter.
            bandEnumerator = band.Columns.GetEnumerator()
            While bandEnumerator.MoveNext()
                column = bandEnumerator.Current
                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                column.Group = band.Groups("T1")
                Select Case column.Key.ToLower
                    Case "mark"
                        column.Header.Caption = ""
                        column.Header.Appearance.Image = My.Resources.opts_16
                        column.Header.Appearance.ImageHAlign = HAlign.Center
                        column.Header.ToolTipText = "Aktiviert: Diese markierte Position wird dem Gewerk zugeordnet [Leertaste zum Markieren/Kopfspaltenklick: Alle Markieren|Demarkieren]."
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        column.Width = 20
                        ' MARK is the only column set to AllowEdit and the only one with TabStop
                        ' True, so Tab moves only between the checkboxes.
                        column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN Then
                        Else
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                        column.TabStop = True
                    Case "droz"
                        column.Header.Caption = "OZ"
                        column.Width = 70
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                        If ZEBRA_EIN Then
                        Else
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.True
                        column.TabStop = False
                        column.Level = 0
                    Case "lvme"
                        column.Header.Caption = "LV Menge"
                        column.Width = 60
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Right
                        ' LVME is ActivateOnly: its cells can take focus but not be edited, unlike
                        ' DIMA, KURZ and GEWA, which keep the Disabled default.
                        column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                        If ZEBRA_EIN Then
                        Else
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.TabStop = False
                        column.Level = 0
                    Case "dima"
                        column.Header.Caption = "ME"
                        column.Width = 50
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN Then
                        Else
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.True
                        column.TabStop = False
                        column.Level = 0
                    Case "kurz"
                        column.Header.Caption = "Kurztext"
                        column.Width = 190
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        ' For example, ozanz_zh of 40 lets the short text wrap inside the row,
                        ' while 30 keeps it on one line.
                        If ozanz_zh > 30 Then
                            column.CellMultiLine = DefaultableBoolean.True
                        Else
                            column.CellMultiLine = DefaultableBoolean.False
                        End If
                        If ZEBRA_EIN Then
                        Else
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.True
                        column.TabStop = False
                        column.Level = 0
                    Case "gewa"
                        column.Header.Caption = "Gewerke"
                        column.Width = 80
                        column.Header.ToolTipText = "Bereits dieser Position zugeordnete Gewerke"
                        column.Header.Appearance.TextHAlign = HAlign.Center
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        If ZEBRA_EIN Then
                        Else
                            column.CellAppearance.ForeColor = TLANZ_FARBE_V
                            column.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        column.AllowRowFiltering = DefaultableBoolean.True
                        column.TabStop = False
                        column.Level = 0
                    ' Every other column is hidden and kept out of the column chooser. This
                    ' includes OZ__, which the row loop further down still reads.
                    Case Else
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            End While
            ' Visible positions are set in the fixed order MARK 0, DROZ 1, LVME 2, DIMA 3, KURZ 4,
            ' GEWA 5. If any of these keys is missing, the lookup throws and control goes to the
            ' Catch.
            pos = 0
            e.Layout.Bands(0).Columns("MARK").Header.VisiblePosition = pos
            pos = pos + 1
            e.Layout.Bands(0).Columns("DROZ").Header.VisiblePosition = pos
            pos = pos + 1
            e.Layout.Bands(0).Columns("LVME").Header.VisiblePosition = pos
            pos = pos + 1
            e.Layout.Bands(0).Columns("DIMA").Header.VisiblePosition = pos
            pos = pos + 1
            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = pos
            pos = pos + 1
            e.Layout.Bands(0).Columns("GEWA").Header.VisiblePosition = pos
            pos = pos + 1

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            ' Exit Sub skips everything after this point, including the row tinting, translation,
            ' Show and layout loading.
            Exit Sub
        End Try

        ' In zebra mode, the active-row colours are set on each band's override. Setting override
        ' to Nothing only drops the local reference.
        If ZEBRA_EIN Then
            Dim band1 As UltraGridBand
            Dim ultraCurEnumerator As BandEnumerator
            Try
                ultraCurEnumerator = OZANZ.DisplayLayout.Bands.GetEnumerator()
                While ultraCurEnumerator.MoveNext()
                    band1 = ultraCurEnumerator.Current
                    override = band1.Override

                    override.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    override.ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    override = Nothing
                End While

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End If
        '---------------------------------------------------------------------------------------------

        k5 = ""
        k4 = ""
        k3 = ""
        k2 = ""
        k1 = ""
        kind = ""
        kenn = ""
        For Each r As UltraGridRow In OZANZ.Rows
            ' Each row's OZ__ value is passed as text together with the G_OZ settings. When kind
            ' comes back empty, the five visible data cells get a MintCream background, but the
            ' MARK cell does not.
            Call KAS113_LSHIFT(iBSStr(r.Cells("OZ__").Value), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, k5, k4, k3, k2, k1, kind, kenn, G_DROZ)
            If kind = "" Then
                r.Cells("DROZ").Appearance.BackColor = Color.MintCream
                r.Cells("LVME").Appearance.BackColor = Color.MintCream
                r.Cells("DIMA").Appearance.BackColor = Color.MintCream
                r.Cells("KURZ").Appearance.BackColor = Color.MintCream
                r.Cells("GEWA").Appearance.BackColor = Color.MintCream
            End If
        Next

        ' Translation runs after the captions above are set, so the assigned captions are the ones
        ' translated.
        Call iBSTranslateGrid(OZANZ)

        OZANZ.Show()

        ' A stored layout is loaded last, on top of the defaults set in this method.
        If OZANZ.iBSLayoutVerwalten = True Then
            OZANZ.iBSLayoutLaden()
        End If
    End Sub

    ''' <summary>
    ''' When tsm_SW has just been checked, builds a message with one text line and one OK button and
    ''' shows it through ASK. The options dropdown is reopened in either case.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SW.Click

        If tsm_SW.Checked = True Then
            ' ASKText is cleared first so that PutItemID fills the text and button slots from an
            ' empty string. The unused slots are set to empty text.
            ASKText = ""
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            ' DollarStatus is reset to 0 right before ASK is called.
            DollarStatus = 0
            ASK()
        End If
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Loads group A entries of KABKOA for PR_FIRMA and PROJEKT_NR, ordered by NUMMER, into
    ''' dtKABKOA. From these it builds a KEY/BEZ table that becomes KA_UEB's data source.
    ''' </summary>
    Private Sub L_HOLE_KA()
        Dim cmd As OdbcCommand
        Dim ldt As DataTable
        Dim knr As String
        Dim kbez As String
        Dim i As Integer

        ldt = New DataTable
        ldt.TableName = "ka"
        ldt.Columns.Add("KEY", GetType(String))
        ldt.Columns.Add("BEZ", GetType(String))

        cmd = New OdbcCommand()
        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, so the parameters must be added in the
            ' same order as FIRMA, PROJEKT and GRUPPE appear in the SQL.
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            cmd.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmd

            ' A new table is created on each call, so rows from an earlier load are not kept.
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
        knr = ""
        kbez = ""
        For i = 0 To dtKABKOA.Rows.Count - 1
            ' Both values are trimmed. For example, NUMMER " 12 " with KBEZ "abc" gives KEY "12"
            ' and BEZ "12 abc".
            knr = iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim
            kbez = iBSStr(dtKABKOA.Rows(i).Item("KBEZ")).Trim
            ldt.Rows.Add(knr, knr & " " & kbez)
        Next

        ' KA_UEB shows BEZ and uses KEY as its value. Its layout handler hides every column except
        ' BEZ.
        KA_UEB.DataSource = ldt
        KA_UEB.DisplayMember = "BEZ"
        KA_UEB.ValueMember = "KEY"
        KA_UEB.Appearance.ForeColor = FARBE_ANZ_V
        KA_UEB.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Runs when KA_UEB's layout is initialized. It hides the column headers and shows only BEZ,
    ''' 100 wide, in the FARBE_ANZ colours, while KEY stays hidden.
    ''' </summary>
    Private Sub KA_UEB_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KA_UEB.InitializeLayout
        Dim band As UltraGridBand
        Dim bandEnumerator As ColumnEnumerator
        Dim column As UltraGridColumn
        Dim pos As Integer

        Try
            band = e.Layout.Bands(0)

            KA_UEB.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KA_UEB.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False

            bandEnumerator = band.Columns.GetEnumerator()
            While bandEnumerator.MoveNext
                column = bandEnumerator.Current
                column.Header.Appearance.TextVAlign = VAlign.Middle
                column.Header.Appearance.BackColor = HeaderFarbe
                column.CellAppearance.TextVAlign = VAlign.Middle
                Select Case column.Key.ToLower
                    Case "bez"
                        column.Header.Caption = ""
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 100
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        column.Hidden = True
                End Select
            End While
            ' pos starts at -1 and is raised once, so BEZ gets visible position 0.
            pos = -1
            pos = pos + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = pos
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the KABPOA rows for PR_FIRMA into dtKABPOA. It filters on PROJEKT_AKT, while L_HOLE_KA
    ''' filters on PROJEKT_NR.
    ''' </summary>
    Private Sub L_HOLE_PA()
        Dim cmd As New OdbcCommand
        Dim ex As Exception
        Dim st As StackTrace
        Dim fm As Fehlermeldung

        iBS_SetStatusText("Lesen der Positionsarten...")
        Me.Refresh()

        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            cmd.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmd

            ' A new table is created on each call, so the row count test below sees only this
            ' query's result.
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            ' L_ANL_PA runs inside the Try, so its exceptions are also reported by this Catch.
            ' This method does not refill dtKABPOA itself after the call.
            If dtKABPOA.Rows.Count = 0 Then     'PA anlegen
                Call L_ANL_PA()
            End If
        Catch ex
            st = New StackTrace()
            fm = New Fehlermeldung(st, ex, False, "")
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

    End Sub

End Class
