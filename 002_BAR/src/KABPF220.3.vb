' Builds and runs the KABPOS position grid OZANZ. L_OZ_LIST calls L_OZ_LESEN and then walks the
' rows of dtKABPOS. In each row it writes formatted display columns, formatted hidden numeric
' columns and a position type from L_LESE_PA, and it adds up two totals. When a factor (FAK_) or
' unit price (EPZ_) cell is edited, the other value and GP__ are worked out again and L_RECHNEN is
' called. AfterCellActivate stores the old value in RFAK or REPZ first, so an edit that changes
' nothing is skipped. Sorting on a formatted column goes through the hidden numeric column that
' matches it.
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Data.SqlClient
Imports Aloaha_ZUGFeRD.ZUGFeRDExtensions


Partial Friend Class KABPF220
    Inherits iBSForm

    'Merker Hits 


#Region "KABPOS Listing"
    ''' <summary>
    ''' Each value is written back into the same dtKABPOS row it is read from. HITS must not exceed
    ''' dtKABPOS.Rows.Count, or Rows(I) fails. The Columns.Add calls throw if the table already has
    ''' these columns, so each call needs a table without them.
    ''' </summary>
    Private Sub L_OZ_LIST()
        '*************************************************************************************************

        OZANZ.Hide()

        '*************************************************************************************************
        L_OZ_LESEN()
        ' The grid is unbound while the rows are filled and is bound to dtKABPOS again only after
        ' the loop.
        OZANZ.DataSource = Nothing
        'Eine Screenausgabe ist eine redentante Bildschirmausgabe
        Cursor.Current = Cursors.WaitCursor

        'Ausgabe Arrays aufbauen
        dtKABPOS.Columns.Add("DROZ", GetType(String))
        dtKABPOS.Columns.Add("OZ__", GetType(String))
        dtKABPOS.Columns.Add("LVME", GetType(String))
        dtKABPOS.Columns.Add("ME__", GetType(String))
        dtKABPOS.Columns.Add("KURZ", GetType(String))
        dtKABPOS.Columns.Add("EPK_", GetType(String))
        dtKABPOS.Columns.Add("FAK_", GetType(String))
        dtKABPOS.Columns.Add("EPZ_", GetType(String))
        dtKABPOS.Columns.Add("GP__", GetType(String))
        dtKABPOS.Columns.Add("NEP_", GetType(String))
        'gerechnete Versteckte Spalten
        dtKABPOS.Columns.Add("LVN_", GetType(Decimal))
        dtKABPOS.Columns.Add("EPN_", GetType(Decimal))
        dtKABPOS.Columns.Add("GPN_", GetType(Decimal))
        Dim DergOz As String = ""
        Dim LastOZ As String = ""
        Dim Gesamtpreis As Decimal = 0
        Dim Gesamtpreis2 As Decimal = 0
        Dim Gesamtpreis3 As Decimal = 0
        Dim Posart As String = ""
        Dim MODULUS As Integer = 0
        ' Used only in the progress status text. The loop itself is bounded by HITS.
        Dim MAX_HITS As Integer = dtKABPOS.Rows.Count
        For I As Integer = 0 To HITS - 1 Step 1
            UPB.PerformStep()

            ' zeile and dtKABPOS.Rows(I) are the same row, so the new columns sit next to the
            ' source fields OZ, TEXT, LV_MENGE, EP_KAL, GP_KAL, SCHUETTELN and POSART.
            Dim zeile As DataRow = dtKABPOS.Rows(I)
            Dim GP_ As Decimal = 0
            ' Fills the G_ variables from OZ. Only G_DROZ is read in this method.
            KAS113_LSHIFT(dtKABPOS.Rows(I).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' Refreshes the status text every 100 rows (I = 100, 200, ...). I = 0 is left out.
            MODULUS = I Mod 100
            If MODULUS = 0 And I > 0 Then
                iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & MAX_HITS & "'] aktiv...")
                Me.Refresh()
            End If
            zeile.Item("DROZ") = G_DROZ
            zeile.Item("OZ__") = dtKABPOS.Rows(I).Item("OZ")
            zeile.Item("KURZ") = iBSStr(dtKABPOS.Rows(I).Item("TEXT")).Trim
            ' Three decimals for quantities. With English separators, 1234.5 gives "1,234.500".
            zeile.Item("LVME") = iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")).ToString("###,###,##0.000")
            zeile.Item("ME__") = iBSStr(dtKABPOS.Rows(I).Item("DIM")).Trim
            zeile.Item("EPK_") = iBSDec(dtKABPOS.Rows(I).Item("EP_KAL")).ToString("###,###,##0.00")
            ' EPZ_ starts as the plain calculated unit price. It is the editable adjusted price
            ' handled in OZANZ_AfterExitEditMode.
            zeile.Item("EPZ_") = iBSDec(dtKABPOS.Rows(I).Item("EP_KAL"))
            zeile.Item("GP__") = iBSDec(dtKABPOS.Rows(I).Item("GP_KAL")).ToString("###,###,##0.00")
            DergOz = ""
            LastOZ = ""
            Gesamtpreis = 0
            ' When SCHUETTELN is 0, FAK_ is left empty instead of showing 0.000000.
            If iBSDec(dtKABPOS.Rows(I).Item("SCHUETTELN")) <> 0 Then zeile.Item("FAK_") = iBSDec(dtKABPOS.Rows(I).Item("SCHUETTELN")).ToString("0.000000")
            zeile.Item("NEP_") = ""
            zeile.Item("LVN_") = iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE"))
            zeile.Item("EPN_") = iBSDec(dtKABPOS.Rows(I).Item("EP_KAL"))
            zeile.Item("GPN_") = iBSDec(dtKABPOS.Rows(I).Item("GP_KAL"))
            'Posart einfärben
            Dim PosartSchluessel As String = iBSStr(dtKABPOS.Rows(I).Item("POSART")).Trim
            Dim dummy3 As String = ""
            ' Converts the POSART key into the text held in NEP_. OZANZ_AfterExitEditMode treats
            ' the value "NEP" as a position whose total is zero.
            L_LESE_PA(PosartSchluessel, Posart, dummy3)
            zeile.Item("NEP_") = Posart
            ' Gesamtpreis3 is the plain sum of GP_KAL and is shown as SUMME_IST.
            Gesamtpreis3 = Gesamtpreis3 + iBSDec(dtKABPOS.Rows(I).Item("GP_KAL"))
            If iBSDec(dtKABPOS.Rows(I).Item("SCHUETTELN")) = 0 Then
                Gesamtpreis2 = Gesamtpreis2 + iBSDec(dtKABPOS.Rows(I).Item("GP_KAL"))
            Else
                zeile.Item("FAK_") = iBSDec(dtKABPOS.Rows(I).Item("SCHUETTELN")).ToString("0.000000")
                ' Rows with a factor add GP_KAL times the factor, rounded to 2 places away from
                ' zero. For example, 100.00 * 1.050000 adds 105.00, and 10.005 would round to
                ' 10.01. The factor is read back from the formatted FAK_ string.
                Gesamtpreis2 += Math.Round(iBSDec(dtKABPOS.Rows(I).Item("GP_KAL")) * zeile.Item("FAK_"), 2, MidpointRounding.AwayFromZero)
            End If
        Next I
        iBS_SetStatusText("Fertig")
        Me.Refresh()
        OZANZ.DataSource = dtKABPOS
        ' Switches the progress display off after the loop.
        L_PB_ANZ("AUS", 0)
        'Eine Screenausgabe ist eine redentante Bildschirmausgabe
        Cursor.Current = Cursors.Arrow
        ' SUMME_IST is the unweighted total. SUMME_SOL is the total with each factor applied.
        SUMME_IST.Value = Gesamtpreis3
        SUMME_SOL.Value = Gesamtpreis2

    End Sub

    ''' <summary>
    ''' Up, Down and Return move to the row above or below, activate its FAK_ cell and put it in
    ''' edit mode, so factors can be entered one row after another. Escape closes the form. Delete
    ''' (46) is passed on to the grid. The other listed keys take no action here.
    ''' </summary>
    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown
        Select Case e.KeyValue
            Case 46 'Entf
                e.Handled = False
            Case Keys.Up
                OZANZ.PerformAction(UltraGridAction.AboveCell, True, True)
                If OZANZ.ActiveRow IsNot Nothing Then OZANZ.ActiveRow.Cells("FAK_").Activated = True
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Down
                OZANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                If OZANZ.ActiveRow IsNot Nothing Then OZANZ.ActiveRow.Cells("FAK_").Activated = True
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp

            Case Keys.Return
                OZANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                If OZANZ.ActiveRow IsNot Nothing Then OZANZ.ActiveRow.Cells("FAK_").Activated = True
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Escape
                Me.Close()
            Case Keys.Home
            Case Keys.End
            Case Keys.IMEConvert
            Case Keys.IMENonconvert
            Case Keys.IMEAccept
            Case Keys.IMEModeChange
            Case Keys.Space

        End Select
    End Sub

    ''' <summary>
    ''' Runs after a cell leaves edit mode. From a factor it works out the new unit price, or from a
    ''' unit price it works out the factor, then the total. The cells are set and L_RECHNEN is
    ''' called last, so it sees the new values.
    ''' </summary>
    Private Sub OZANZ_AfterExitEditMode(sender As Object, e As EventArgs) Handles OZANZ.AfterExitEditMode
        '*************************************************************************************************
        'Tag/Nr: A012
        'Beschreibung: Eingabefelder formatieren, Beträge mit 2-Nachkommastellen, LVs mit 3-Nachkommstellen
        '   und Preise mit 6-Nachkommastellen
        '*************************************************************************************************
        'Wenn noch in der Start-Sequenz dann verlassen
        If StartMerker = True Then Exit Sub
        ' With no active cell, the Column access throws. The Catch treats that the same as having
        ' no column and leaves the method.
        Try
            If Me.OZANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        Dim EP As Decimal = 0
        Dim FAKTOR As Decimal = 0
        Dim LVMENGE As Decimal = 0
        Dim EPNUMMER As Decimal = 0
        Dim GPNUMMER As Decimal = 0
        Select Case Me.OZANZ.ActiveCell.Column.Key
            Case "FAK_"
                FAKTOR = iBSDec(Me.OZANZ.ActiveCell.Value)
                ' RFAK holds the value from when the cell was activated. If it is unchanged,
                ' nothing is recalculated.
                If FAKTOR = RFAK Then Exit Sub
                LVMENGE = iBSDec(Me.OZANZ.ActiveRow.Cells("LVME").Value)
                EP = iBSDec(Me.OZANZ.ActiveRow.Cells("EPK_").Value)
                GPNUMMER = iBSDec(Me.OZANZ.ActiveRow.Cells("GP__").Value)
                ' Example: EPK_ 12.50 with factor 1.1 gives EPZ_ 13.75. With LVME 4.000, GP__ is
                ' 55.00. Both are rounded to 2 places away from zero.
                EPNUMMER = Math.Round(EP * FAKTOR, 2, MidpointRounding.AwayFromZero)
                GPNUMMER = Math.Round(EPNUMMER * LVMENGE, 2, MidpointRounding.AwayFromZero)
                Try
                    ' A position of type "NEP" gets a total of 0. If the comparison fails, the
                    ' calculated total is kept.
                    If Me.OZANZ.ActiveRow.Cells("NEP_").Value = "NEP" Then
                        GPNUMMER = 0
                    End If
                Catch ex As Exception
                End Try

                Me.OZANZ.ActiveRow.Cells("EPZ_").Value = EPNUMMER.ToString("###,###,##0.00")
                Me.OZANZ.ActiveRow.Cells("GP__").Value = GPNUMMER.ToString("###,###,##0.00")
                L_RECHNEN()

            Case "EPZ_"
                EPNUMMER = iBSDec(Me.OZANZ.ActiveCell.Value)
                ' REPZ holds the unit price from when the cell was activated. If it is unchanged,
                ' nothing is recalculated.
                If EPNUMMER = REPZ Then Exit Sub

                LVMENGE = iBSDec(Me.OZANZ.ActiveRow.Cells("LVME").Value)
                EP = iBSDec(Me.OZANZ.ActiveRow.Cells("EPK_").Value)
                GPNUMMER = iBSDec(Me.OZANZ.ActiveRow.Cells("GP__").Value)
                ' The factor is worked out backwards to 6 places. For example, 13.75 / 12.50 gives
                ' 1.100000. If EPK_ is 0, the factor stays 0 so there is no division.
                If EP <> 0 Then FAKTOR = Math.Round(EPNUMMER / EP, 6, MidpointRounding.AwayFromZero)
                GPNUMMER = Math.Round(EPNUMMER * LVMENGE, 2, MidpointRounding.AwayFromZero)
                Me.OZANZ.ActiveRow.Cells("FAK_").Value = FAKTOR.ToString("##0.000000")
                Me.OZANZ.ActiveRow.Cells("GP__").Value = GPNUMMER.ToString("###,###,##0.00")
                L_RECHNEN()
        End Select
    End Sub

    Private Sub OZANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles OZANZ.MouseClick
    End Sub

    Private Sub OZANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles OZANZ.MouseDoubleClick

    End Sub

    ''' <summary>
    ''' Shows the row's TEXT in the status bar with line breaks replaced by spaces, and copies LANG
    ''' into the LANG control. The empty Catch blocks ignore rows where these cells cannot be read.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterRowActivate
        If Me.OZANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            Me.iBS_SetStatusText(iBSStr(Me.OZANZ.ActiveRow.Cells("TEXT").Value).Trim.Replace(vbCrLf, " "))
        Catch ex As Exception
        End Try
        Try
            Me.LANG.Value = iBSStr(Me.OZANZ.ActiveRow.Cells("LANG").Value).Trim
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores the value the cell had on entry, which OZANZ_AfterExitEditMode compares against to
    ''' skip edits that change nothing.
    ''' </summary>
    Private Sub OZANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterCellActivate
        If Me.OZANZ.ActiveCell Is Nothing Then Exit Sub
        Select Case Me.OZANZ.ActiveCell.Column.Key
            Case "FAK_"
                RFAK = iBSDec(Me.OZANZ.ActiveCell.Value)
            Case "EPZ_"
                REPZ = iBSDec(Me.OZANZ.ActiveCell.Value)
        End Select

    End Sub

    ''' <summary>
    ''' Only the top band is handled. Just the first sorted column is used, and the view of dtKABPOS
    ''' is sorted and bound to the grid again. For example, LVME descending becomes "LVN_ desc", and
    ''' EPK_ and GP__ map to EPN_ and GPN_ in the same way. Any other column sorts by its own key in
    ''' upper case.
    ''' </summary>
    Private Sub OZANZ_BeforeSortChange(sender As Object, e As BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange

        Try
            '25.10.2018 ... Parameter "0" von e.band, da sonst Fehler nach 3 manuellen Änderungen in Sortierung kam
            If e.Band.Index > 0 Then Exit Sub
            Dim GRD As UltraGrid = CType(sender, UltraGrid)
            Dim OZSORTIERUNG As String
            If e.SortedColumns.Count > 0 Then
                OZSORTIERUNG = ""
                If e.SortedColumns(0).Key.ToUpper = "LVME" Then
                    OZSORTIERUNG += "LVN_"
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then OZSORTIERUNG += " desc" Else OZSORTIERUNG += " asc"
                ElseIf e.SortedColumns(0).Key.ToUpper = "EPK_" Then
                    OZSORTIERUNG += "EPN_"
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then OZSORTIERUNG += " desc" Else OZSORTIERUNG += " asc"
                ElseIf e.SortedColumns(0).Key.ToUpper = "GP__" Then
                    OZSORTIERUNG += "GPN_"
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then OZSORTIERUNG += " desc" Else OZSORTIERUNG += " asc"
                Else
                    OZSORTIERUNG += e.SortedColumns(0).Key.ToUpper
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then OZSORTIERUNG += " desc" Else OZSORTIERUNG += " asc"

                End If

                dtKABPOS.DefaultView.Sort = OZSORTIERUNG
                GRD.DataSource = dtKABPOS.DefaultView
            End If
        Catch ex As Exception
            Dim st As Diagnostics.StackTrace = New Diagnostics.StackTrace
            ' Passes the exception and the current stack trace to GL.Fehlermeldung. Exit Sub then
            ' skips the row colouring below.
            Dim DU_MERKER As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        ' Sets the active row colours again on every band after the grid has been bound to the
        ' sorted view again.
        If ZEBRA_EIN = True Then
            Try
                For Each BD As UltraGridBand In OZANZ.DisplayLayout.Bands
                    With BD.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next BD
            Catch ex As Exception
                Dim st As Diagnostics.StackTrace = New Diagnostics.StackTrace
                Dim DU_MERKER As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
                Exit Sub
            End Try

        End If
    End Sub

#End Region

End Class
