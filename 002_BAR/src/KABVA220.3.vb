' Builds an editable comparison grid that sets two quantities per position side by side, the LV
' and VA columns, along with the unit price, both totals and their differences, all taken from
' dtKABPOS, and then supports keyboard entry and text display for the active row. L_OZ_LIST needs
' L_OZ_LESEN to set HITS and fill dtKABPOS first, and it processes rows 0 to HITS-1. The result
' goes into the shared dtPOS table, which is bound to OZANZ. The key handler moves between rows
' and opens the VAME cell for editing. Cell activation shows the short text in the status bar and
' the long text in LANG.
Imports GL

Partial Class KABVA220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The grid stays hidden while dtPOS is rebuilt, and a wait cursor plus progress steps give
    ''' feedback during the loop.
    ''' </summary>
    Private Sub L_OZ_LIST()

        OZANZ.Hide()

        L_OZ_LESEN()

        ' With no hits the form closes at once and no table is built.
        If HITS = 0 Then
            Me.Close()
            Exit Sub
        End If

        OZANZ.DataSource = Nothing
        Cursor.Current = Cursors.WaitCursor

        Dim lZ As Integer = 0
        Dim dLVME As Decimal = 0
        Dim dVAME As Decimal = 0
        Dim dEP As Decimal = 0
        Dim dGPLV As Decimal = 0
        Dim dGPVA As Decimal = 0
        Dim sPart As String = ""

        '# Anlegen der Leistungstabelle
        dtPOS = New DataTable("POS")

        ' Every column is a string, so each value is stored already formatted and a zero can be
        ' shown as an empty cell.
        dtPOS.Columns.Add("DROZ", GetType(String))
        dtPOS.Columns.Add("OZ__", GetType(String))
        dtPOS.Columns.Add("LVME", GetType(String))
        dtPOS.Columns.Add("VAME", GetType(String))
        dtPOS.Columns.Add("DIFE", GetType(String))
        dtPOS.Columns.Add("DIM_", GetType(String))
        dtPOS.Columns.Add("KURZ", GetType(String))
        dtPOS.Columns.Add("PART", GetType(String))
        dtPOS.Columns.Add("EP__", GetType(String))
        dtPOS.Columns.Add("GPLV", GetType(String))
        dtPOS.Columns.Add("GPVA", GetType(String))
        dtPOS.Columns.Add("DIFG", GetType(String))
        dtPOS.Columns.Add("RTF_", GetType(String))
        dtPOS.Columns.Add("LANG", GetType(String))

        Dim iMax As Integer = dtKABPOS.Rows.Count

        '# Kurztext
        For i = 0 To (HITS - 1)

            'Progressbar
            UPB.PerformStep()

            ' KAS113_LSHIFT fills the shared G_ fields from this row's OZ. This loop reads G_DROZ
            ' for the display column and G_IND for the HT check further down.
            KAS113.KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' The status text is refreshed on every 100th row, at i = 100, 200 and so on, but
            ' never at i = 0.
            lZ = i Mod 100
            If lZ = 0 And i > 0 Then
                iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Refresh()
            End If

            drPOS = dtPOS.NewRow()

            drPOS("DROZ") = G_DROZ
            drPOS("OZ__") = dtKABPOS.Rows(i)("OZ")
            drPOS("KURZ") = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim
            drPOS("RTF_") = iBSStr(dtKABPOS.Rows(i)("RTF_LANG")).Trim

            Try
                ' An empty RTF_LANG falls back to the plain LANG text. Exceptions in these lookups
                ' are swallowed, which leaves the column unset.
                If iBSStr(dtKABPOS.Rows(i)("RTF_LANG")).Trim = "" And iBSStr(dtKABPOS.Rows(i)("LANG")).Trim <> "" Then
                    drPOS("RTF_") = iBSStr(dtKABPOS.Rows(i)("LANG")).Trim
                End If

            Catch ex As Exception

            End Try

            Try
                drPOS("LANG") = iBSStr(dtKABPOS.Rows(i)("LANG")).Trim
            Catch ex As Exception

            End Try


            '2xLeistungsmenge
            dLVME = iBSDec(dtKABPOS.Rows(i)("LV_MENGE"))
            dVAME = iBSDec(dtKABPOS.Rows(i)("VA_MENGE"))

            ' The calculated price EP_KAL takes priority, and EP_ZIEL is used only when EP_KAL is
            ' zero.
            If iBSDec(dtKABPOS.Rows(i)("EP_KAL")) = 0 Then
                dEP = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL"))
            Else
                dEP = iBSDec(dtKABPOS.Rows(i)("EP_KAL"))
            End If

            sPart = ""
            ' A POSART of "N" or numeric 1 leaves sPart empty. Any other value is resolved into
            ' sPart by L_LESE_PA.
            If iBSStr(dtKABPOS.Rows(i)("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(i)("POSART")) = 1 Then
            Else
                L_LESE_PA(iBSStr(dtKABPOS.Rows(i)("POSART")).Trim, sPart)
            End If

            drPOS("PART") = sPart

            ' A row is added to dtPOS only when G_IND is not "HT" and sPart is empty. Every other
            ' position is left out of the grid entirely.
            If G_IND = "HT" Or sPart <> "" Then
            Else
                '2xMengen
                drPOS("LVME") = dLVME.ToString("###,###,##0.000")
                ' Zero quantities show as blanks. The format uses the current culture, so 1234.5
                ' appears as 1,234.500 where commas group thousands.
                If dLVME = 0 Then
                    drPOS("LVME") = ""
                End If
                drPOS("VAME") = dVAME.ToString("###,###,##0.000")
                If dVAME = 0 Then
                    drPOS("VAME") = ""
                End If
                ' DIFE is VA minus LV. For example, LV 10 and VA 12 give 2.000, and equal
                ' quantities give a blank.
                drPOS("DIFE") = (dVAME - dLVME).ToString("###,###,##0.000")
                If (dVAME - dLVME) = 0 Then
                    drPOS("DIFE") = ""
                End If

                '1xMengeneinheit
                drPOS("DIM_") = iBSStr(dtKABPOS.Rows(i)("DIM")).Trim

                drPOS("EP__") = dEP.ToString("###,###,##0.00")
                If dEP = 0 Then
                    drPOS("EP__") = ""
                End If

                If sPart = "NEP" Or sPart = "Text" Then
                    dGPLV = 0
                    dGPVA = 0

                Else
                    ' Totals are rounded to cents away from zero. For example, EP 1.25 × 3.333 =
                    ' 4.16625 becomes 4.17.
                    dGPLV = Math.Round(dEP * dLVME, 2, MidpointRounding.AwayFromZero)
                    dGPVA = Math.Round(dEP * dVAME, 2, MidpointRounding.AwayFromZero)

                    drPOS("GPLV") = dGPLV.ToString("###,###,##0.00")
                    If dGPLV = 0 Then
                        drPOS("GPLV") = ""
                    End If
                    drPOS("GPVA") = dGPVA.ToString("###,###,##0.00")
                    If dGPVA = 0 Then
                        drPOS("GPVA") = ""
                    End If
                    drPOS("DIFG") = Math.Round(dGPVA - dGPLV, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    If dGPVA - dGPLV = 0 Then
                        drPOS("DIFG") = ""
                    End If

                End If

                ' For percent-type units, the totals computed above are overwritten by price ×
                ' quantity / 100. For example, EP 200 with LV 5 gives 10.00.
                If iBSStr(dtKABPOS.Rows(i)("DIM")).Trim = "%" _
                    Or iBSStr(dtKABPOS.Rows(i)("DIM")).Trim.ToLower = " pro" _
                    Or iBSStr(dtKABPOS.Rows(i)("DIM")).Trim.ToLower = "pro" _
                    Or iBSStr(dtKABPOS.Rows(i)("DIM")).Trim.ToLower = "proz" _
                    Or iBSStr(dtKABPOS.Rows(i)("DIM")).Trim.ToLower = "pr" Then

                    dGPLV = Math.Round((dEP * dLVME) / 100, 2, MidpointRounding.AwayFromZero)
                    dGPVA = Math.Round((dEP * dVAME) / 100, 2, MidpointRounding.AwayFromZero)

                    drPOS("GPLV") = (Math.Round((dEP * dLVME) / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                    drPOS("GPVA") = (Math.Round((dEP * dVAME) / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                    ' DIFG is recalculated from the percent totals. Unlike the other columns, GPLV
                    ' and GPVA are not blanked here when they are zero.
                    drPOS("DIFG") = Math.Round(dGPVA - dGPLV, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                    If dGPVA - dGPLV = 0 Then
                        drPOS("DIFG") = ""
                    End If

                End If

                'Leistungstabelle
                dtPOS.Rows.Add(drPOS)
            End If

        Next

        'Leistungstabelle in Anzeigegrid laden
        OZANZ.DataSource = dtPOS.DefaultView

        ' The status text is cleared before the grid is shown and focused, so the GotFocus prompt
        ' then replaces it.
        iBS_SetStatusText("")
        Refresh()

        OZANZ.Show()
        OZANZ.Focus()
        Cursor.Current = Cursors.Arrow

        '# Progressbar OFF
        L_PB_ANZ("AUS", 0)

    End Sub

    Private Sub OZANZ_GotFocus(sender As Object, e As EventArgs) Handles OZANZ.GotFocus

        iBS_SetStatusText("Wählen Sie die Position")
        Refresh()
    End Sub

    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown
        ' Up moves to the previous row, while Down, Enter and Tab all move to the next row.
        ' Marking the key handled stops the grid from also applying its own default action.
        Select Case e.KeyValue

            Case 38     '#Hoch
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveRow, False, False)
                e.Handled = True

            Case 40     '#Runter
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)
                e.Handled = True

            Case 13     '#Enter
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)
                e.Handled = True

            Case 9      '#Tab
                OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)
                e.Handled = True

        End Select

        ' After any key, the VAME cell of the active row, if any, is activated and opened for editing.
        If OZANZ.ActiveRow Is Nothing Then Exit Sub
        OZANZ.ActiveRow.Cells("VAME").Activated = True

        OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

    End Sub

    Private Sub OZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterRowActivate

        If OZANZ.ActiveRow Is Nothing Then Exit Sub

    End Sub

    Private Sub OZANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterCellActivate
        If OZANZ.ActiveCell Is Nothing Then Exit Sub

        Try
            Dim sKT As String
            ' Line breaks in the short text are turned into spaces so it fits the single-line
            ' status bar. Any exception, such as a failed cast from an empty cell, is passed with
            ' the current stack trace to GL.Fehlermeldung.
            sKT = OZANZ.ActiveRow.Cells("KURZ").Value
            sKT = sKT.Replace(vbCrLf, " ")
            '#LangtextKontrolleVergleichEinträge
            iBS_SetStatusText(sKT)

        Catch ex As Exception
            Dim stacktrace As New System.Diagnostics.StackTrace()

            Dim obj As GL.Fehlermeldung
            obj = New GL.Fehlermeldung(stacktrace, ex, False)

        Finally
            '#Langtext
        End Try
        Try
            ' Assigning text that is not valid RTF raises an exception, and the handler then shows
            ' the plain LANG text instead. This also covers rows whose RTF_ column holds the
            ' plain-text fallback.
            LANG.Rtf = OZANZ.ActiveRow.Cells("RTF_").Value
        Catch ex As Exception
            LANG.Text = OZANZ.ActiveRow.Cells("LANG").Value
        Finally
        End Try

    End Sub

End Class
