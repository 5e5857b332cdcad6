' Builds a cost breakdown per position of the current firm and project, shows it in the KAANZ
' grid, exports it to an Excel file and opens that file in Excel. L_ALLE_KA drives the whole run:
' it turns the group-A cost types into grid columns and the selected positions into rows. It then
' walks each position's sub-items and their entries and sums the computed amounts into the
' cost-type cells. Binding the result to KAANZ raises KAANZ_InitializeLayout for the on-screen
' look, and the export raises KAANZ_InitializeColumn for the Excel number formats. The steps share
' the form's data tables, its data adapters, the connection cnnPGMKAIBS and the G_ variables
' filled by KAS113_LSHIFT.
Imports System
Imports System.Data.Odbc
Imports System.Math
Imports System.DBNull
Imports System.Drawing
Imports System.Windows.Forms
Imports GL
Imports GL.iBSVariable
Imports VS.FRM_Base
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.UDT
Imports CMBT = CYLARIA.ENTW.UDT.String
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Printing
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Excel

Partial Public Class KAL266
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs in one pass. The cost-type query fixes the grid's columns, the position query fixes its
    ''' rows, and the nested sub-item and entry queries fill the cells. Every query reuses
    ''' cnnPGMKAIBS and the form's data adapters, and each command is disposed in its Finally block
    ''' even when Exit Sub leaves the Try.
    ''' </summary>
    Private Sub L_ALLE_KA()
        ' DollarStatus is reset first; only the empty-position branch below leaves it at -1 when
        ' it returns.
        DollarStatus = 0
        Dim A As New OdbcCommand
        A.Parameters.Clear()
        Try
            A.Connection = cnnPGMKAIBS
            ' Only cost types of group A are loaded, and their order by NUMMER becomes the
            ' left-to-right order of the amount columns.
            A.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            A.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            A.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            A.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            A.CommandType = CommandType.Text
            daKABKOA.SelectCommand = A
            dtKABKOA = New DataTable()
            daKABKOA.Fill(dtKABKOA)
            ' dtKA is the table that is shown and exported: three fixed columns for position
            ' number, short text and unit price, followed by one Decimal column per cost type.
            dtKA = New DataTable("KA")
            dtKA.Columns.Add("OZ", GetType(String))
            dtKA.Columns.Add("KT", GetType(String))
            dtKA.Columns.Add("EP", GetType(Decimal))
            For row As Int32 = 0 To dtKABKOA.Rows.Count - 1
                ' The column name joins the trimmed NUMMER and KBEZ with a slash, e.g. NUMMER 10
                ' and KBEZ ABC give "10/ABC". The summing step below finds its target column by
                ' rebuilding exactly this string, so both places must trim and join the same way.
                ' Two cost types giving the same name make Columns.Add throw, which the Catch
                ' reports before leaving.
                dtKA.Columns.Add(iBSStr(dtKABKOA.Rows(row)("NUMMER")).Trim & "/" & iBSStr(dtKABKOA.Rows(row)("KBEZ")).Trim, GetType(Decimal))
            Next
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not A Is Nothing Then
                A.Dispose()
            End If
        End Try
        ' The wait cursor is set only after the cost types have loaded, so an error in that first
        ' step returns with the normal cursor.
        Cursor.Current = Cursors.WaitCursor

        Dim B As New OdbcCommand
        B.Parameters.Clear()
        Try
            B.Connection = cnnPGMKAIBS
            ' Only positions with KZ_STUFE false and KZ_WIEVOR true are read, in OZ order, and
            ' each of them becomes one row of dtKA.
            B.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND KZ_WIEVOR = ? ORDER BY OZ"
            B.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            B.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            MacheCmdParameterBool(B, "KZ_STUFE", False)
            MacheCmdParameterBool(B, "KZ_WIEVOR", True)
            B.CommandType = CommandType.Text
            daKABPOS.SelectCommand = B
            dtKABPOS = New DataTable()
            daKABPOS.Fill(dtKABPOS)
            ' With no matching positions the user is told and nothing is built, exported or
            ' closed; the form stays open and focus goes to B_KABSA113.
            If dtKABPOS.Rows.Count = 0 Then
                ' ASKText is rebuilt from empty. The T keys carry the message lines, the B keys
                ' carry the button captions (here a single OK), and BI is set before ASK shows it.
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Projekt sind keine EFB Positionen vorhanden!")
                PutItemID(ASKText, "T1", "Bitte erst die Positionen entsprechend kennzeichnen!")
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

                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                Call ASK()
                ' DollarStatus is 0 while the dialog runs and -1 after it, so code reading it
                ' after this method returns sees -1 for this case.
                DollarStatus = -1
                B_KABSA113.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not B Is Nothing Then
                B.Dispose()
            End If
        End Try

        ' The progress bar is switched on with one step per position, and UPB.PerformStep advances
        ' it once at the top of each loop pass.
        Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        Try
            For i As Int32 = 0 To dtKABPOS.Rows.Count - 1
                UPB.PerformStep()


                ' Rows are added in the same order as dtKABPOS, so dtKA.Rows(i) below always
                ' refers to the row added in this pass.
                Dim DR As DataRow = dtKA.NewRow
                ' KAS113_LSHIFT fills the shared G_ variables from the stored OZ. Only G_DROZ goes
                ' into the grid, while the raw OZ is still the key for the sub-item and entry
                ' queries.
                Call KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                DR("OZ") = G_DROZ
                DR("KT") = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim
                ' EP takes the stored EP_KAL value as it is. The per-cost-type amounts below are
                ' computed separately and are not compared with it.
                DR("EP") = dtKABPOS.Rows(i)("EP_KAL")
                dtKA.Rows.Add(DR)

                Dim C As New OdbcCommand
                C.Parameters.Clear()
                Try
                    C.Connection = cnnPGMKAIBS
                    ' Sub-items are read for one position at a time, each into a fresh dtKABTL. A
                    ' position without sub-items keeps only OZ, text and EP filled.
                    C.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
                    C.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    C.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    C.Parameters.Add("OZ", OdbcType.Char).Value = iBSStr(dtKABPOS.Rows(i)("OZ"))
                    C.CommandType = CommandType.Text
                    daKABTL.SelectCommand = C
                    dtKABTL = New DataTable()
                    daKABTL.Fill(dtKABTL)
                    If dtKABTL.Rows.Count > 0 Then
                        For T As Int32 = 0 To dtKABTL.Rows.Count - 1
                            ' A zero FAK or LEI on the sub-item is treated as 1, so a missing
                            ' factor neither zeroes the amount nor divides by zero.
                            Dim FAKTL As Decimal = iBSDec(dtKABTL.Rows(T)("FAK"))
                            If FAKTL = 0 Then FAKTL = 1
                            Dim LEITL As Decimal = iBSDec(dtKABTL.Rows(T)("LEI"))
                            If LEITL = 0 Then LEITL = 1

                            Dim D As New OdbcCommand
                            D.Parameters.Clear()
                            Try
                                D.Connection = cnnPGMKAIBS
                                ' Entries are matched to the sub-item by OZ and by the sub-item's
                                ' NR, which is passed as TL.
                                D.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR"
                                D.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                D.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                D.Parameters.Add("OZ", OdbcType.Char).Value = iBSStr(dtKABPOS.Rows(i)("OZ"))
                                D.Parameters.Add("TL", OdbcType.Int).Value = iBSInt(dtKABTL.Rows(T)("NR"))
                                D.CommandType = CommandType.Text
                                daKABEKT.SelectCommand = D
                                dtKABEKT = New DataTable()
                                daKABEKT.Fill(dtKABEKT)
                                If dtKABEKT.Rows.Count > 0 Then
                                    For e As Int32 = 0 To dtKABEKT.Rows.Count - 1
                                        ' Unlike the sub-item factors, a zero FAK on the entry is
                                        ' kept, so that entry adds 0. Only LEI is defaulted to 1,
                                        ' because it is a divisor.
                                        Dim FAKEKT As Decimal = iBSDec(dtKABEKT.Rows(e)("FAK"))
                                        Dim LEIEKT As Decimal = iBSDec(dtKABEKT.Rows(e)("LEI"))
                                        If LEIEKT = 0 Then LEIEKT = 1
                                        Dim KOF As Decimal = iBSDec(dtKABEKT.Rows(e)("KOF"))

                                        ' The lines below read ART, ML, BFAK, NUMMER and KBEZ from
                                        ' the first row of dtKABKOA after this call, which is
                                        ' given the entry's trimmed KA value.
                                        Call L_LESE_KA(iBSStr(dtKABEKT.Rows(e)("KA")).Trim)
                                        ' Quantity factor. For example, FAKTL 3, FAKEKT 1.5, KOF
                                        ' 1, LEITL 2 and LEIEKT 1 give 3 * 1.5 * 1 / (2 * 1) =
                                        ' 2.25. It is kept to 6 decimals, with halves rounded away
                                        ' from zero.
                                        Dim MG As Decimal = Round(FAKTL * FAKEKT * KOF / (LEITL * LEIEKT), 6, MidpointRounding.AwayFromZero)

                                        ' ML times BFAK is rounded to cents before it is
                                        ' multiplied, while the final amount keeps 6 decimals; the
                                        ' grid and Excel formats only show 2.
                                        Dim ML_BFAK As Decimal = Round(iBSDec(dtKABKOA.Rows(0)("ML")) * iBSDec(dtKABKOA.Rows(0)("BFAK")), 2, MidpointRounding.AwayFromZero)



                                        Dim EP As Decimal
                                        ' For type "S" the amount comes from hours. Example: ML
                                        ' 40, BFAK 1.1 gives ML_BFAK 44.00; with MG 2.25
                                        ' and STD 0.5 the amount is 44 * 2.25 * 0.5 = 49.50.
                                        ' Otherwise it is MG * KOS * BFAK, e.g. 2.25 * 10 * 1.1 =
                                        ' 24.75.
                                        If iBSStr(dtKABKOA.Rows(0)("ART")).Trim = "S" Then
                                            'STD Werte
                                            EP = Round(ML_BFAK * MG * iBSDec(dtKABEKT.Rows(e)("STD")), 6, MidpointRounding.AwayFromZero)
                                        Else
                                            'EKT Werte
                                            EP = Round(MG * iBSDec(dtKABEKT.Rows(e)("KOS")) * iBSDec(dtKABKOA.Rows(0)("BFAK")), 6, MidpointRounding.AwayFromZero)
                                        End If

                                        ' The amount is added to the cost type's column in the
                                        ' current row. If the cost type is not one of the group-A
                                        ' columns, no name matches and the amount is not added
                                        ' anywhere. Entries of the same cost type from all
                                        ' sub-items of a position accumulate in one cell.
                                        For Each S As DataColumn In dtKA.Columns
                                            If S.ColumnName = iBSStr(dtKABKOA.Rows(0)("NUMMER")).Trim & "/" & iBSStr(dtKABKOA.Rows(0)("KBEZ")).Trim Then
                                                dtKA.Rows(i)(iBSStr(dtKABKOA.Rows(0)("NUMMER")).Trim & "/" & iBSStr(dtKABKOA.Rows(0)("KBEZ")).Trim) = iBSDec(dtKA.Rows(i)(iBSStr(dtKABKOA.Rows(0)("NUMMER")).Trim & "/" & iBSStr(dtKABKOA.Rows(0)("KBEZ")).Trim)) + EP


                                                Exit For
                                            End If
                                        Next
                                    Next
                                End If

                            Catch ex As Exception
                                ' An error on one sub-item ends the whole run. The progress bar is
                                ' switched off, nothing is exported and the window stays open.
                                Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                                Call L_PB_ANZ("AUS", 0)
                                Exit Sub
                            Finally
                                If Not D Is Nothing Then
                                    D.Dispose()
                                End If
                            End Try
                        Next
                    End If

                Catch ex As Exception
                    ' Same as for the entry query: leaving here resets the progress bar and skips
                    ' the export and Close.
                    Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                    Call L_PB_ANZ("AUS", 0)
                    Exit Sub
                Finally
                    If Not C Is Nothing Then
                        C.Dispose()
                    End If
                End Try
            Next

        Catch ex As Exception
            ' This outer handler reports errors not caught by the inner ones but does not leave
            ' the method. The grid, export and Close below therefore still run with the rows built
            ' so far.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")

        End Try
        ' The progress bar is switched off on every path that reaches this line.
        Call L_PB_ANZ("AUS", 0)

        ' Binding dtKA raises KAANZ_InitializeLayout, which formats the columns before the grid is
        ' exported.
        KAANZ.DataSource = dtKA

        ' The export path is TMPDIR followed by the user name plus ".xls", so each user reuses and
        ' overwrites one file per run.
        Dim DATEI As String = TMPDIR & AppVar.BENUTZER
        Dim VDATEI As String = ""
        VDATEI = DATEI & ".xls"

        Try
            ' A leftover file from an earlier run is removed first. If it cannot be deleted, e.g.
            ' because it is still open, the message below is shown and the export is still
            ' attempted.
            If IO.File.Exists(VDATEI) = True Then
                IO.File.Delete(VDATEI)
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei '" & DATEI & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
            Call ASK()

        End Try


        Try

            ' The status text is set and the form repainted before the export, so the text is
            ' visible while the export and the Excel start run.
            Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & VDATEI & "]")
            Me.Refresh()


            ' Any error from the export or from starting Excel is reported. Excel is started by
            ' program name, so it must be found on the search path.
            UltraGridExcelExporter.Export(KAANZ, VDATEI)
            System.Diagnostics.Process.Start("excel.exe", VDATEI)

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")

        End Try
        ' The form closes after the export attempt whether it succeeded or not; only the earlier
        ' Exit Sub paths keep it open.
        Me.Close()

    End Sub
   
    ''' <summary>
    ''' Runs when dtKA is bound to KAANZ. It puts every column into one group T1 on a single level
    ''' and makes all cells read-only. The three fixed columns get their own captions and widths,
    ''' and each cost-type column is sized from the width entered in tstb_BR.
    ''' </summary>
    Private Sub KAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAANZ.InitializeLayout
        ' With ZEBRA_EIN the colours come from iBSuGrid_InitFarben; otherwise only solid cell and
        ' row borders and vertically centred text are set.
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(KAANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            KAANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        Try


            Dim BAND As UltraGridBand = e.Layout.Bands(0)
            With BAND
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowNumbers
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.Always
                KAANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                KAANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                KAANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                KAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                KAANZ.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.True
                ' GLDLLVar.SuchzeileInGrid chooses between a filter row with contains-matching and
                ' the default filter UI with equals-matching. Each column below still sets its own
                ' AllowRowFiltering to False.
                If GLDLLVar.SuchzeileInGrid Then
                    KAANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                    KAANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Contains
                Else
                    KAANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                    KAANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Equals
                End If


                For Each C As UltraGridColumn In BAND.Columns

                    C.CellActivation = Activation.NoEdit
                    C.Group = .Groups("T1")

                    ' Keys are compared in lower case, so the dtKA columns OZ, KT and EP hit the
                    ' first three cases and every cost-type column falls to Case Else.
                    Select Case C.Key.ToLower
                        Case "oz"
                            C.Header.Caption = "OZ"
                            C.Width = 100
                            C.Header.Appearance.TextHAlign = HAlign.Center
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            C.CellAppearance.TextHAlign = HAlign.Left
                            C.AllowRowFiltering = DefaultableBoolean.False
                            C.Level = 0
                        Case "kt"
                            C.Header.Caption = "Kurztext"
                            C.Width = 300
                            C.Header.Appearance.TextHAlign = HAlign.Left
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            C.CellAppearance.TextHAlign = HAlign.Left
                            C.AllowRowFiltering = DefaultableBoolean.False
                            C.Level = 0
                        Case "ep"
                            C.Header.Caption = "EP €"
                            C.Width = 100
                            C.Header.Appearance.TextHAlign = HAlign.Center
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            C.CellAppearance.TextHAlign = HAlign.Right
                            C.AllowRowFiltering = DefaultableBoolean.False
                            C.Level = 0
                            C.Format = "###,###,##0.00"
                        Case Else
                            ' Cost-type columns keep their "NUMMER/KBEZ" name as the caption.
                            C.Header.Caption = C.Key
                            ' The width is read from the tstb_BR text each time the layout is
                            ' initialised.
                            C.Width = iBSInt(tstb_BR.Text)
                            C.Header.Appearance.TextHAlign = HAlign.Left
                            C.Header.Appearance.BackColor = HeaderFarbe
                            C.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            C.CellAppearance.TextHAlign = HAlign.Right
                            C.AllowRowFiltering = DefaultableBoolean.False
                            C.Level = 0
                            C.Format = "###,###,##0.00"
                    End Select
                Next
            End With
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")

            ' On an error the status text reset and repaint below are skipped.
            Exit Sub
        End Try
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

  
    ''' <summary>
    ''' Handles the Excel exporter's column event, not the grid's. OZ and KT keep the default cell
    ''' format, while EP and every cost-type column get a thousands-separated format with two
    ''' decimals, the same pattern the grid uses.
    ''' </summary>
    Private Sub KAANZ_InitializeColumn(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try
            Select Case e.Column.Key.ToUpper
                Case "OZ"
                Case "KT"
                Case "EP"
                    e.ExcelFormatStr = "###,###,##0.00"
                Case Else
                    e.ExcelFormatStr = "###,###,##0.00"
            End Select
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")

        End Try
    End Sub

   
    ''' <summary>
    ''' On hover, F5 switches to the FTAbs colour and a bold 8-point FTAfx font and takes the focus;
    ''' a new Font object is created on each entry.
    ''' </summary>
    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub

End Class
