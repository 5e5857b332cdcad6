' Builds and runs a grid of tendered positions in which the user enters billing amounts per
' position and the grid sums them. L_OZ_LIST adds formatted text columns and numeric shadow
' columns to dtKABPOS. It keeps only real positions, fills those columns from the position data,
' and takes any stored invoice number and amount from KABAOP through L_LESE_AOP. It then adds the
' amounts into the total field GES_AB. The grid events let the user step through the rows in the
' FAK_ cell, where a typed arithmetic expression is evaluated into GPAB/GPAN and L_RECHNEN is
' triggered. Sorting on a formatted column is redirected to its numeric shadow column.
Imports System.Data.Odbc
Imports System.Environment
Imports System.Diagnostics
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Class KABPU220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "ABLAGE II"

#End Region

#Region "ABLAGE III"
#End Region

#Region "ROUTINEN"

#Region "ROUTINEN/LADE_Daten"

    ''' <summary>
    ''' Loads the positions, derives the display and numeric columns and sets the total; the grid is
    ''' hidden and unbound while dtKABPOS is being changed, then bound to its DefaultView again at
    ''' the end.
    ''' </summary>
    Private Sub L_OZ_LIST()

        OZANZ.Hide()

        L_OZ_LESEN()

        OZANZ.DataSource = Nothing

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Text columns hold formatted values for display; the Decimal columns added below hold the
        ' same values as numbers so that sorting and arithmetic can use them.
        dtKABPOS.Columns.Add("DROZ", GetType(System.String))
        dtKABPOS.Columns.Add("KURZ", GetType(System.String))
        dtKABPOS.Columns.Add("LVME", GetType(System.String))
        dtKABPOS.Columns.Add("ME__", GetType(System.String))
        dtKABPOS.Columns.Add("EP__", GetType(System.String))
        dtKABPOS.Columns.Add("GP__", GetType(System.String))
        dtKABPOS.Columns.Add("FAK_", GetType(System.String))
        dtKABPOS.Columns.Add("GPAB", GetType(System.String))
        dtKABPOS.Columns.Add("NEU_", GetType(System.String))


        dtKABPOS.Columns.Add("LVN_", GetType(System.Decimal))
        dtKABPOS.Columns.Add("EPN_", GetType(System.Decimal))
        dtKABPOS.Columns.Add("GPN_", GetType(System.Decimal))
        dtKABPOS.Columns.Add("GPAN", GetType(System.Decimal))

        '################
        Dim GA As Decimal = 0
        ' GA accumulates the billed amounts of all processed rows; OZ, FAK and ABRG are reused for
        ' every row and reset inside the loop before each lookup.
        Dim OZ As String = ""
        Dim FAK As String = ""
        Dim ABRG As Decimal = 0
        Dim Merk1 As Int32 = 0
        Dim Merk2 As Boolean = False

        Dim ANZ As Int32 = dtKABPOS.Rows.Count

        'Ausschreibungspositionen einlesen
        For IND As Int32 = 0 To HITS - 1

            ' Splits the row's OZ into the G_ parts; a row whose position part G_POS comes back
            ' empty is skipped.
            KAS113.KAS113_LSHIFT(dtKABPOS.Rows(IND)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            If G_POS = "" Then Continue For

            Merk2 = False

            ' Position types "N" or 1 are taken without a check; any other type is passed to
            ' L_LESE_PA, and when that sets Merk2 the row is skipped before the progress bar
            ' advances.
            If iBSStr(dtKABPOS.Rows(IND)("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(IND)("POSART")) = 1 Then
            Else
                L_LESE_PA(iBSStr(dtKABPOS.Rows(IND)("POSART")).Trim, Merk2)
            End If

            If Merk2 Then Continue For

            UPB.PerformStep()

            Dim DR As DataRow = dtKABPOS.Rows(IND)
            Dim LVAB As Decimal = 0

            KAS113.KAS113_LSHIFT(dtKABPOS.Rows(IND)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' The status text is refreshed only every 100 rows (IND = 100, 200, …), not on every
            ' row.
            Merk1 = (IND Mod 100)
            If Merk1 = 0 And IND > 0 Then
                iBS_SetStatusText("Einlesen der Positionen ['" & IND & "' von'" & ANZ & "'] aktiv...")
                Refresh()
            End If

            DR("DROZ") = G_DROZ
            DR("KURZ") = iBSStr(dtKABPOS.Rows(IND)("TEXT")).Trim  'Kurztext
            ' Grouped format with three decimals for quantities and two for prices, so 1234.5 is
            ' shown with a thousands separator and as 1234.500 in its decimal part.
            DR("LVME") = iBSDec(dtKABPOS.Rows(IND)("LV_MENGE")).ToString("###,###,##0.000")  'LV-Menge
            DR("LVN_") = iBSDbl(dtKABPOS.Rows(IND)("LV_MENGE"))
            DR("ME__") = iBSStr(dtKABPOS.Rows(IND)("DIM")).Trim
            DR("EP__") = iBSDec(dtKABPOS.Rows(IND)("EP_KAL")).ToString("###,###,##0.00")  'Kalkulationseinheitswert
            DR("EPN_") = iBSDec(dtKABPOS.Rows(IND)("EP_KAL"))
            DR("GP__") = iBSDec(dtKABPOS.Rows(IND)("GP_KAL")).ToString("###,###,##0.00")  'Kalkulationsgesamtpreis
            DR("GPN_") = iBSDec(dtKABPOS.Rows(IND)("GP_KAL"))

            ' Resetting before the lookup matters because L_LESE_AOP leaves its ByRef arguments
            ' untouched when no record exists, so a row without a record keeps ABRG = 0 and empty
            ' billing cells.
            OZ = ""
            FAK = ""
            ABRG = 0
            DR("FAK_") = ""     'Fakturierung/Abrechnung
            DR("GPAB") = ""     'Endpreis/Rechnungspreis

            OZ = dtKABPOS.Rows(IND)("OZ")
            L_LESE_AOP(OZ, FAK, ABRG)

            ' Only a nonzero stored amount fills the billing columns; an amount of exactly 0 is
            ' treated like no record.
            If ABRG <> 0 Then
                DR("FAK_") = FAK
                DR("GPAB") = ABRG.ToString("###,###,##0.00")  'Endpreis/Rechnungspreis
                DR("GPAN") = ABRG
                DR("NEU_") = iBSDec(dtKABPOS.Rows(IND)("EP_ZIEL"))  'neuer Einheitswert
            End If

            ' Adding ABRG unconditionally is harmless for rows without a record because ABRG was
            ' reset to 0 above.
            GA = GA + ABRG

        Next IND


        iBS_SetStatusText("Fertig")
        Refresh()

        ' The total is shown as formatted text with a euro sign, so it is not a numeric value of
        ' the field.
        GES_AB.Value = GA.ToString("###,###,##0.00") & " €"        'Rechnungssumme

        OZANZ.DataSource = dtKABPOS.DefaultView
        L_PB_ANZ("AUS", 0)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

    End Sub


    ''' <summary>
    ''' Looks up the billing record for one OZ in the current firm and project and returns its
    ''' KOMMENTAR text and VS_01 amount through the ByRef arguments.
    ''' </summary>
    Private Sub L_LESE_AOP(ByRef _oz_ As String,
                           ByRef _fak As String,
                           ByRef _erg As Decimal)

        Dim CMD As OdbcCommand = New OdbcCommand

        CMD.Parameters.Clear()

        Try

            CMD.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, so the three parameters must be added in
            ' the same order as FIRMA, PROJEKT and OZ appear in the query.
            CMD.CommandText = "SELECT * FROM KABAOP WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CMD.Parameters.Add("OZ", OdbcType.Char).Value = _oz_
            CMD.CommandType = CommandType.Text

            daKABAOP.SelectCommand = CMD

            ' A fresh table on every call means results never carry over from the previous
            ' position.
            dtKABAOP = New DataTable
            daKABAOP.Fill(dtKABAOP)

            '################
            If dtKABAOP.Rows.Count = 0 Then Exit Sub
            'SATZANZAHL Prüfung
            '################

            Dim PA As String = ""

            ' Only the first matching row is used; further rows with the same keys are ignored.
            _fak = iBSStr(dtKABAOP.Rows(0)("KOMMENTAR")).Trim  'Rechnungsnummer

            _erg = iBSDec(dtKABAOP.Rows(0)("VS_01"))  'Rechnungsbetrag

        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and swallowed; the arguments then keep
            ' whatever values they had before the failure.
            Dim ST As New StackTrace()
            Dim F As New Fehlermeldung(ST, ex, False, "")
            Exit Try
        Finally
            ' The Finally block runs on every path, including the early Exit Sub when no row is
            ' found.
            If Not CMD Is Nothing Then CMD.Dispose()
        End Try

    End Sub

#End Region


#End Region

#Region "Variablen"

#End Region


#Region "ANZEIGEN/Events"

    Private Sub OZANZ_GotFocus(sender As Object, e As EventArgs) Handles OZANZ.GotFocus
        iBS_SetStatusText("Wählen Sie die Position")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up, Down and Enter move to the neighbouring row and open its FAK_ cell for editing, so
    ''' amounts can be entered row after row; Enter behaves like Down. Escape closes the form, and
    ''' the keys without a body fall through to the grid's own handling.
    ''' </summary>
    Private Sub OZANZ_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Delete
                e.Handled = False
            Case Keys.Up
                OZANZ.PerformAction(UltraGridAction.PrevRow, True, True)
                OZANZ.ActiveRow.Cells("FAK_").Activated = True
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Down
                OZANZ.PerformAction(UltraGridAction.NextRow, True, True)
                OZANZ.ActiveRow.Cells("FAK_").Activated = True
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Enter
                OZANZ.PerformAction(UltraGridAction.NextRow, True, True)
                OZANZ.ActiveRow.Cells("FAK_").Activated = True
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
    ''' Evaluates the text typed into FAK_ as an arithmetic expression and writes the rounded result
    ''' to GPAB (text) and GPAN (number); edits in other columns are ignored.
    ''' </summary>
    Private Sub OZANZ_AfterExitEditMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OZANZ.AfterExitEditMode

        Dim ergebnis As Decimal
        Dim Merker As Decimal

        ' While StartMerker is set, edits are not evaluated.
        If StartMerker Then Exit Sub

        Try
            ' Reading the key throws when there is no active cell; that case also ends the
            ' handler.
            If OZANZ.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        Finally

        End Try

        ergebnis = 0
        Merker = 0

        Select Case OZANZ.ActiveCell.Column.Key
            Case "FAK_"         'Fakturierung oder Abrechnung

                rechner1 = New rechnen()
                Dim akt_eingabe As String = iBSStr(OZANZ.ActiveCell.Value)
                Dim frm1 As String = ""

                If akt_eingabe <> "" Then

                    ' A leading comma gets a zero in front, and the replacements below do the same
                    ' after every operator or bracket, so "12*,5" becomes "12*0,5" before
                    ' evaluation.
                    If akt_eingabe.Substring(0, 1) = "," Then akt_eingabe = "0" & akt_eingabe

                    Dim text5 As New System.Text.StringBuilder
                    text5.Append(akt_eingabe)

                    text5.Replace("+,", "+0,")
                    text5.Replace("-,", "-0,")
                    text5.Replace("*,", "*0,")
                    text5.Replace("/,", "/0,")
                    text5.Replace(":,", ":0,")
                    text5.Replace("(,", "(0,")
                    text5.Replace("),", ")0,")
                    akt_eingabe = text5.ToString

                End If

                frm1 = ""

                ' An emptied cell clears both result columns, and L_RECHNEN still runs for the
                ' cleared value.
                If akt_eingabe = "" Then
                    OZANZ.ActiveRow.Cells("GPAB").Value = ""
                    OZANZ.ActiveRow.Cells("GPAN").Value = DBNull.Value
                Else
                    ' Only the first space-separated token is evaluated; if it contains "=" after
                    ' its first character, only the part before it counts, so "3*4,5=13,5"
                    ' evaluates "3*4,5".
                    Dim A5 As String() = akt_eingabe.Split(" ")

                    Try
                        Dim Gleich As Integer = A5(0).IndexOf("=")

                        If Gleich > 0 Then
                            Dim Gleich2 As String() = A5(0).Split("=")
                            A5(0) = Gleich2(0)
                        End If

                        ' Rounds to two decimals with halves away from zero, so 2.345 becomes 2.35
                        ' and -2.345 becomes -2.35.
                        ergebnis = Math.Round(rechner1.Eval(A5(0), GRADEINGABEN), 2, MidpointRounding.AwayFromZero)
                        OZANZ.ActiveRow.Cells("GPAB").Value = ergebnis.ToString("###,###,###,##0.00")
                        OZANZ.ActiveRow.Cells("GPAN").Value = ergebnis

                    Catch ex As Exception

                        ' On an expression that cannot be evaluated, a message with a single OK
                        ' button is shown and the handler exits without calling L_RECHNEN, so GPAB
                        ' and GPAN keep their previous values.
                        ASKText = ""

                        PutItemID(ASKText, "T0", "Fehler bei der nummerischen Eingabe")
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

                        Exit Sub

                    End Try
                End If

                L_RECHNEN()


        End Select

    End Sub

    Private Sub OZANZ_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseClick

    End Sub

    Private Sub OZANZ_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OZANZ.MouseDoubleClick

    End Sub

    ''' <summary>
    ''' Shows the short text of the newly activated row in the status bar, with line breaks turned
    ''' into spaces, and its long text in LANG. Each step has its own empty Catch, so a missing
    ''' column or value only skips that step.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate

        If OZANZ.ActiveRow Is Nothing Then Exit Sub

        Try
            iBS_SetStatusText(iBSStr(OZANZ.ActiveRow.Cells("TEXT").Value).Trim.Replace(Chr(13) + Chr(10), " "))
        Catch ex As Exception
        Finally
        End Try

        Try
            LANG.Value = iBSStr(OZANZ.ActiveRow.Cells("LANG").Value).Trim  'Langtexte
        Catch ex As Exception
        Finally
        End Try


    End Sub

    Private Sub OZANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterCellActivate

        If OZANZ.ActiveCell Is Nothing Then Exit Sub

    End Sub

    ''' <summary>
    ''' Redirects sorting of the formatted columns LVME, EP__, GP__ and GPAB to their numeric shadow
    ''' columns, so values sort by number and not as text. Only the first sorted column of band 0 is
    ''' used, and the sort is applied to dtKABPOS.DefaultView.
    ''' </summary>
    Private Sub OZANZ_BeforeSortChange(sender As Object, e As BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange

        Try

            If e.Band.Index > 0 Then Exit Sub

            ' This local variable hides the form's grid field within the handler and refers to the
            ' grid that raised the event.
            Dim OZANZ As UltraGrid
            OZANZ = CType(sender, UltraGrid)

            If e.SortedColumns.Count > 0 Then

                Dim SortAusdruck As String = ""

                If e.SortedColumns(0).Key.ToUpper = "LVME" Then

                    SortAusdruck += "LVN_"

                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        SortAusdruck += " desc"
                    Else
                        SortAusdruck += " asc"
                    End If

                ElseIf e.SortedColumns(0).Key.ToUpper = "EP__" Then

                    SortAusdruck += "EPN_"

                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        SortAusdruck += " desc"
                    Else
                        SortAusdruck += " asc"
                    End If

                ElseIf e.SortedColumns(0).Key.ToUpper = "GP__" Then

                    SortAusdruck += "GPN_"

                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        SortAusdruck += " desc"
                    Else
                        SortAusdruck += " asc"
                    End If

                ElseIf e.SortedColumns(0).Key.ToUpper = "GPAB" Then

                    SortAusdruck += "GPAN"

                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        SortAusdruck += " desc"
                    Else
                        SortAusdruck += " asc"
                    End If

                Else

                    ' Any other column sorts by its own key in upper case, which relies on the
                    ' view's column lookup matching that spelling.
                    SortAusdruck += e.SortedColumns(0).Key.ToUpper

                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        SortAusdruck += " desc"
                    Else
                        SortAusdruck += " asc"
                    End If

                End If

                ' Rebinding the view refreshes the grid with the new sort order.
                dtKABPOS.DefaultView.Sort = SortAusdruck
                OZANZ.DataSource = dtKABPOS.DefaultView

            End If

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim F As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try

        ' With zebra colouring switched on, the active-row colours are applied again to every band
        ' after the grid has been rebound.
        If ZEBRA_EIN Then
            Try
                For Each B1 As UltraGridBand In OZANZ.DisplayLayout.Bands
                    With B1.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next B1
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim F As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        End If


    End Sub

#End Region


End Class
