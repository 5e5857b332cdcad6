' Loads three lookup lists (VAT keys, cost types and goods groups) from ODBC tables into the grids
' MWANZ, KAANZ and WGANZ, and when a cell in one of these grids is activated, copies that row's
' key into the matching input control. L_HOLE_MW first reads a company parameter record to decide
' whether VAT keys come from the user's company or from a named group under company 0, and only
' then queries GLSL_UST. L_HOLE_KA fills KAANZ and builds a separate key/description table for the
' DD_KA dropdown from the same rows. Each loader clears its grid's DataSource first and rebinds
' only after a successful fill, so a failed or empty load leaves the grid unbound. Binding raises
' each grid's InitializeLayout, where the matching handler shows two fixed columns, hides the rest
' and then applies any saved layout and translation.
Option Strict Off
Option Explicit On

Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Partial Friend Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_HOLE_MW()

        Dim daCMD As Odbc.OdbcCommand
        Dim sql As String
        Dim drPARA As DataRow
        Dim PARAWERT As String
        Dim SL_UST As String
        Dim GL_US As Boolean
        Dim FIRMA_US As Integer
        Dim GRP_US As String

        ' Unbinding first means any early Exit Sub below leaves the grid empty instead of showing
        ' the previous VAT list.
        MWANZ.DataSource = Nothing

        ' These defaults select the company's own VAT keys under group "GLOBAL". They change only
        ' when the parameter record has GLOBAL = "T" and SL_UST = "G".
        GL_US = False
        SL_UST = ""
        FIRMA_US = US_FIRMA
        GRP_US = "GLOBAL"

        daCMD = New Odbc.OdbcCommand
        Try

            'Parameter holen
            daCMD.Parameters.Clear()
            daCMD.Connection = cnnPGMDBIBS

            sql = "SELECT *"
            sql = sql & " FROM FISTAMM"
            sql = sql & " WHERE FIRMA = ?"
            sql = sql & " AND IDENT = ?"
            sql = sql & " AND SO_NR = ?"
            sql = sql & " AND BENUTZER = ?"

            daCMD.CommandText = sql

            ' ODBC binds '?' markers by position, not by name, so the parameters must be added in
            ' the same order as the placeholders in the WHERE clause.
            daCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA_US
            daCMD.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = "PARA"
            daCMD.Parameters.Add("SO_NR", Odbc.OdbcType.Char).Value = "FIGLOBAL"
            daCMD.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "*"

            daCMD.CommandType = CommandType.Text

            daFISTAMM.SelectCommand = daCMD
            dtFISTAMM = New DataTable

            daFISTAMM.Fill(dtFISTAMM)

            ' With no matching parameter row the defaults above stay in force. If several rows
            ' match, only the first is read.
            If dtFISTAMM.Rows.Count > 0 Then
                'Parameter gefunden => abarbeiten
                PARAWERT = dtFISTAMM.Rows(0).Item("DATEN")

                ' Only a trimmed value of exactly "T" switches the global mode on; an empty or
                ' missing item leaves it off.
                If iBSStr(GetItemID(PARAWERT, "GLOBAL")).Trim = "T" Then
                    GL_US = True
                Else
                    GL_US = False
                End If

                SL_UST = iBSStr(GetItemID(PARAWERT, "SL_UST")).Trim

                ' Both conditions are required. Example: GLOBAL=T, SL_UST=G, SL_UST_GRP=X gives
                ' FIRMA 0 and GRP X for the next query. GLOBAL=T with any other SL_UST keeps FIRMA
                ' US_FIRMA and GRP "GLOBAL".
                If GL_US And SL_UST = "G" Then
                    GRP_US = iBSStr(GetItemID(PARAWERT, "SL_UST_GRP")).Trim
                    FIRMA_US = 0
                End If
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(st, ex, False, "")

            ' Leaving here skips the VAT query entirely. The Finally block still disposes the
            ' command because Finally also runs on Exit Sub.
            Exit Sub

        Finally
            If Not daCMD Is Nothing Then
                daCMD.Dispose()
            End If
        End Try

        'jetzt die USt-Daten holen
        daCMD = New Odbc.OdbcCommand
        Try

            daCMD.Parameters.Clear()
            daCMD.Connection = cnnPGMDBIBS

            sql = "SELECT *"
            sql = sql & " FROM GLSL_UST"
            sql = sql & " WHERE FIRMA = ?"
            sql = sql & " AND GRP = ?"
            ' Sorting by SL_UST fixes the row order the grid shows.
            sql = sql & " ORDER BY SL_UST"

            daCMD.CommandText = sql

            daCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FIRMA_US
            daCMD.Parameters.Add("GRP", Odbc.OdbcType.Char).Value = GRP_US

            daCMD.CommandType = CommandType.Text

            daGLSL_UST.SelectCommand = daCMD

            dtGLSL_UST = New DataTable

            daGLSL_UST.Fill(dtGLSL_UST)

            ' When nothing is found, a prompt is built in ASKText with only T0 (the text naming
            ' the company used) and B0 ("OK") filled. The grid is then hidden and left unbound.
            ' Nothing in this method makes MWANZ visible again.
            If dtGLSL_UST.Rows.Count = 0 Then
                ' ASKText is reset so it carries no keys from an earlier prompt.
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten in der [US]-Firma: '" & FIRMA_US & "'gefunden!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                MWANZ.Hide()

                Exit Sub

            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(st, ex, False, "")

            Exit Sub

        Finally
            If Not daCMD Is Nothing Then
                daCMD.Dispose()
            End If
        End Try

        Try
            ' Setting the DataSource raises InitializeLayout, so MWANZ_InitializeLayout runs here
            ' against the freshly loaded columns.
            MWANZ.DataSource = dtGLSL_UST

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Activating any cell in a row copies that row's SL_UST into UST, converted through iBSInt.
    ''' </summary>
    Private Sub MWANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MWANZ.AfterCellActivate

        If MWANZ.ActiveRow Is Nothing Then Exit Sub
        UST.Value = iBSInt(MWANZ.ActiveRow.Cells("SL_UST").Value)

    End Sub

    Private Sub MWANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MWANZ.InitializeLayout

        ' In zebra mode the colours come from iBSuGrid_InitFarben with the V2/H2 pair. Otherwise
        ' solid borders are set, and later the two visible columns get fixed colours, which are
        ' applied only when zebra mode is off.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(MWANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            With MWANZ
                .DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                .DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid

                .DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle

            End With
        End If

        Try

            ' One band level and a single hidden-header group "T1" give one line per record. Every
            ' column is put into this group in the loop below.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With

            With e.Layout
                e.Layout.GroupByBox.Hidden = True 'keine Gruppierung zulassen
                .AutoFitStyle = AutoFitStyle.ResizeAllColumns
                .EmptyRowSettings.ShowEmptyRows = True

                .Override.RowSelectors = DefaultableBoolean.True
                .Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                .Override.RowSelectorAppearance.BackColor = Color.Silver
                ' At most one row can be selected at a time, matching the single key copied on
                ' cell activation.
                .Override.MaxSelectedRows = 1
                .Override.ShowInkButton = ShowInkButton.Always

                MWANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                MWANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                'eine Zeile höher; dafür in der gleichen Anzahl
                MWANZ.DisplayLayout.Override.DefaultRowHeight = 25

            End With

            Dim cColumns As ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator()

            While cColumns.MoveNext
                With cColumns.Current
                    .CellActivation = Activation.AllowEdit
                    .Group = e.Layout.Bands(0).Groups("T1")

                    ' Keys are compared in lower case, so column-name casing from the database
                    ' does not matter. Every column other than these two is hidden and removed
                    ' from the column chooser, so extra columns returned by SELECT * never appear.
                    Select Case .Key.ToLower
                        Case "sl_ust"
                            .Header.Caption = "Nr"
                            .Width = 50
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0
                        Case "bez"
                            .Header.Caption = "Bezeichnung"
                            .Width = 200
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0

                        Case Else
                            .Hidden = True
                            .ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select

                End With
            End While

            ' Fixes the order: SL_UST at position 0, BEZ at position 1. Any exception in this Try
            ' block ends the handler before the active-row colours, the saved layout and the
            ' translation are applied.
            Dim iPosition As Integer = 0

            e.Layout.Bands(0).Columns("SL_UST").Header.VisiblePosition = iPosition
            iPosition = iPosition + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = iPosition
            iPosition = iPosition + 1

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(st, ex, False, "")

            Exit Sub
        End Try

        ' Active-row highlighting is applied to every band, but only in zebra mode.
        If ZEBRA_EIN Then
            Try
                Dim cBands As BandEnumerator = MWANZ.DisplayLayout.Bands.GetEnumerator()
                Dim ov As UltraGridOverride

                While cBands.MoveNext
                    With cBands.Current
                        ov = .Override

                        ov.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        ov.ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    End With
                End While

            Catch ex As Exception
                Dim st As StackTrace = New StackTrace
                Dim f As Fehlermeldung = New Fehlermeldung(st, ex, False, "")

                Exit Sub
            End Try

        End If

        ' The saved layout is loaded after all default settings, so where it sets something it
        ' takes precedence. Translation runs last on the final layout.
        If MWANZ.iBSLayoutVerwalten Then MWANZ.iBSLayoutLaden()

        iBSTranslate.iBSTranslateGrid(MWANZ)

    End Sub

    ''' <summary>
    ''' Loads the cost types of company KA_FIRMA into KAANZ and rebuilds the DD_KA dropdown source
    ''' from the same rows.
    ''' </summary>
    Private Sub L_HOLE_KA()

        Dim daCMD As Odbc.OdbcCommand
        Dim drKOA As DataRow
        Dim cKAMEMO As Odbc.OdbcConnection
        Dim DDdt As DataTable

        Me.KAANZ.DataSource = Nothing

        daCMD = New Odbc.OdbcCommand
        Try

            daCMD.Connection = cnnPGMKAIBS
            daCMD.CommandText = "SELECT *"
            daCMD.CommandText = daCMD.CommandText & " FROM KASKOA"
            daCMD.CommandText = daCMD.CommandText & " WHERE FIRMA = ?"
            daCMD.CommandText = daCMD.CommandText & " ORDER BY NUMMER ASC"
            daCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KA_FIRMA

            daCMD.CommandType = CommandType.Text

            daKASKOA.SelectCommand = daCMD

            dtKASKOA = New DataTable
            daKASKOA.Fill(dtKASKOA)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(st, ex, False, "")

            ' On a query error this exits before DD_KA is touched, so the dropdown keeps whatever
            ' data it had before.
            Exit Sub

        Finally
            If Not daCMD Is Nothing Then
                daCMD.Dispose()
            End If
        End Try

        ' Binding happens before the dropdown is built. KAANZ_InitializeLayout, raised by this
        ' assignment, reads dtKASKOA.Rows.Count for its header.
        KAANZ.DataSource = dtKASKOA

        'combos für die Dropdowns vorbereiten ###KOST-0080
        Me.DD_KA.DataSource = Nothing

        ' The dropdown gets its own two-column table (KEY as value, BEZ as display text) instead
        ' of binding to the full cost-type table.
        DDdt = New DataTable()
        DDdt.Columns.Add("KEY", GetType(String))
        DDdt.Columns.Add("BEZ", GetType(String))

        ' The blank first entry lets the dropdown hold no cost type at all.
        DDdt.Rows.Add("", "") 'leerer Eintrag immer

        For Each drKOA In dtKASKOA.Rows
            ' Example: NUMMER " 12 " and KBEZ "Miete" produce KEY "12" and BEZ "12 · Miete". Rows
            ' follow the NUMMER order of the query.
            DDdt.Rows.Add(iBSStr(drKOA.Item("NUMMER")).Trim, iBSStr(drKOA.Item("NUMMER")).Trim & " · " & iBSStr(drKOA.Item("KBEZ")).Trim)
        Next

        DD_KA.DataSource = DDdt
        DD_KA.DisplayMember = "BEZ"
        DD_KA.ValueMember = "KEY"
        DD_KA.ForeColor = FARBE_ANZ_V
        DD_KA.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Activating any cell copies the row's NUMMER into KA as a string.
    ''' </summary>
    Private Sub KAANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles KAANZ.AfterCellActivate

        If KAANZ.ActiveRow Is Nothing Then Exit Sub
        KA.Value = iBSStr(KAANZ.ActiveRow.Cells("NUMMER").Value)

    End Sub

    Private Sub KAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout

        ' Refresh repaints the form so the status text is visible while the layout is being built.
        Me.iBS_SetStatusText("Aufbereiten Kostenartenanzeige...")
        Me.Refresh()

        If ZEBRA_EIN Then
            ' Same scheme as MWANZ, but with the V3/H3 pair as the second colour.
            iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            With KAANZ
                .DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                .DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                .DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
            End With
        End If

        Try

            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With

            With e.Layout
                e.Layout.GroupByBox.Hidden = True 'keine Gruppierung zulassen
                .AutoFitStyle = AutoFitStyle.ResizeAllColumns
                .EmptyRowSettings.ShowEmptyRows = True

                .Override.RowSelectors = DefaultableBoolean.True
                .Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                .Override.RowSelectorAppearance.BackColor = Color.Silver
                .Override.MaxSelectedRows = 1
                .Override.ShowInkButton = ShowInkButton.Always

                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            End With

            Dim cColumns As ColumnEnumerator = e.Layout.Bands(0).Columns.GetEnumerator()

            While cColumns.MoveNext
                With cColumns.Current
                    .CellActivation = Activation.AllowEdit
                    .Group = e.Layout.Bands(0).Groups("T1")

                    Select Case .Key.ToLower
                        Case "nummer"
                            ' The header shows the row count of the last loaded table, for example
                            ' "Nr. [37]" for 37 cost types.
                            .Header.Caption = "Nr. [" & dtKASKOA.Rows.Count & "]"
                            .Width = 50
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0
                        Case "kbez"
                            .Header.Caption = "Bezeichnung"
                            .Width = 200
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe

                            .CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0

                        Case Else
                            .Hidden = True
                            .ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select

                End With
            End While

            Dim iPosition As Integer = 0

            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = iPosition
            iPosition = iPosition + 1
            e.Layout.Bands(0).Columns("KBEZ").Header.VisiblePosition = iPosition
            iPosition = iPosition + 1

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(st, ex, False, "")

            Exit Sub
        End Try

        If ZEBRA_EIN Then
            Try
                Dim cBands As BandEnumerator = KAANZ.DisplayLayout.Bands.GetEnumerator()
                Dim ov As UltraGridOverride

                While cBands.MoveNext
                    With cBands.Current
                        ov = .Override

                        ov.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        ov.ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    End With
                End While

            Catch ex As Exception
                Dim st As StackTrace = New StackTrace
                Dim f As Fehlermeldung = New Fehlermeldung(st, ex, False, "")

                Exit Sub
            End Try

        End If

        If KAANZ.iBSLayoutVerwalten Then KAANZ.iBSLayoutLaden()

        iBSTranslate.iBSTranslateGrid(KAANZ)

    End Sub

    ''' <summary>
    ''' Loads the goods groups (TYP "W") of company GW_FIRMA from KASGEW into WGANZ, ordered by
    ''' NUMMER.
    ''' </summary>
    Private Sub L_HOLE_WG()

        Dim daCMD As Odbc.OdbcCommand

        WGANZ.DataSource = Nothing

        daCMD = New Odbc.OdbcCommand

        daCMD.Parameters.Clear()

        Try
            daCMD.Connection = cnnPGMKAIBS
            daCMD.CommandText = "SELECT *"
            daCMD.CommandText = daCMD.CommandText & " FROM KASGEW"
            daCMD.CommandText = daCMD.CommandText & " WHERE FIRMA = ?"
            daCMD.CommandText = daCMD.CommandText & " AND TYP = ?"
            daCMD.CommandText = daCMD.CommandText & " ORDER BY NUMMER"

            ' Parameters are positional, so FIRMA must precede TYP to match the placeholder order.
            daCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
            daCMD.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "W"

            daCMD.CommandType = CommandType.Text

            daKASGEW.SelectCommand = daCMD

            ' A new table is created on every load, so rows from an earlier call are never kept.
            dtKASGEW = New DataTable

            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)

            ' With no rows the method exits; the Finally block still disposes the command, and
            ' WGANZ stays unbound because of the reset at the top.
            If dtKASGEW.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim f As Fehlermeldung = New Fehlermeldung(st, ex, False, "")

            Exit Sub
        Finally
            If Not daCMD Is Nothing Then
                daCMD.Dispose()
            End If
        End Try

        WGANZ.DataSource = dtKASGEW


    End Sub

    ''' <summary>
    ''' Activating any cell copies the row's NUMMER into WG as a string.
    ''' </summary>
    Private Sub WGANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles WGANZ.AfterCellActivate

        If WGANZ.ActiveRow Is Nothing Then Exit Sub
        WG.Value = iBSStr(WGANZ.ActiveRow.Cells("NUMMER").Value)

    End Sub
End Class
