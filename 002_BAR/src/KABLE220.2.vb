' Loads the project's EKT entries from KABEKT for PR_FIRMA and PROJEKT_NR, adds for each one the
' KBEZ text from dtKABKOA_ALLE and position data from KABPOS, works out a unit price (EP_) and
' total price (GP_), and shows the result in the grid EKANZ. L_HOLE_EKT drives this and calls
' L_OZ_LESEN and L_TL_LESEN once per entry that has an OZ. Those calls share their result
' variables and the G_ fields with the loop, so the order of calls inside the loop matters. A
' double click hands the chosen row's OZ back through VerbindungsOffizier and closes the form.
' Space and sorting on MAR switch the row marks.
Option Explicit On
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Color
Imports GL
Partial Class KABLE220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _sort "K" orders the entries by KA, then BEZ. Any other value orders them by OZ, then KA.
    ''' </summary>
    Private Sub L_HOLE_EKT(ByVal _sort As String)

        Cursor.Current = Cursors.WaitCursor

        dtEKT = New DataTable
        dtEKT.Columns.Add("MAR", GetType(System.Boolean))
        dtEKT.Columns.Add("KA_", GetType(System.String))
        dtEKT.Columns.Add("ART", GetType(System.String))
        dtEKT.Columns.Add("DOZ", GetType(System.String))
        dtEKT.Columns.Add("TL_", GetType(System.String))
        dtEKT.Columns.Add("NR_", GetType(System.String))
        dtEKT.Columns.Add("BEZ", GetType(System.String))
        dtEKT.Columns.Add("ME_", GetType(System.String))
        dtEKT.Columns.Add("STD", GetType(System.String))
        dtEKT.Columns.Add("KOS", GetType(System.String))
        dtEKT.Columns.Add("FAK", GetType(System.String))
        dtEKT.Columns.Add("LEI", GetType(System.String))

        ' die Parameter-Objekte müssen vor jedem Durchlauf gelöscht werden
        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS

            If _sort = "K" Then
                cmdDB.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? ORDER BY KA ASC, BEZ ASC"
            Else
                cmdDB.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ ASC, KA ASC"
            End If

            ' ODBC fills the ? placeholders by position, so the parameters must be added in the
            ' same order as they appear in the SQL: FIRMA first, then PROJEKT.
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            daEKT.SelectCommand = cmdDB

            dtEKT = New DataTable
            daEKT.Fill(dtEKT)

            ' An empty result only shows a message with a single OK button. The method still goes
            ' on and binds an empty dtAUS to the grid.
            If dtEKT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Projekt sind keine EKT's vorhanden!")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
            End If

        Catch ex As Exception
            Dim ErrorLog As New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        ' The column order here must match the positional values in both dtAUS.Rows.Add calls
        ' below, which pass 18 values each.
        dtAUS = New DataTable
        dtAUS.Columns.Add("MAR", GetType(System.Boolean))
        dtAUS.Columns.Add("KA_", GetType(System.String))
        dtAUS.Columns.Add("ART", GetType(System.String))
        dtAUS.Columns.Add("DOZ", GetType(System.String))
        dtAUS.Columns.Add("LVP", GetType(System.String))
        dtAUS.Columns.Add("MEP", GetType(System.String))
        dtAUS.Columns.Add("KTP", GetType(System.String))
        dtAUS.Columns.Add("TL_", GetType(System.String))
        dtAUS.Columns.Add("NR_", GetType(System.String))
        dtAUS.Columns.Add("BEZ", GetType(System.String))
        dtAUS.Columns.Add("ME_", GetType(System.String))
        dtAUS.Columns.Add("STD", GetType(System.String))
        dtAUS.Columns.Add("KOS", GetType(System.String))
        dtAUS.Columns.Add("FAK", GetType(System.String))
        dtAUS.Columns.Add("LEI", GetType(System.String))
        dtAUS.Columns.Add("OZ_", GetType(System.String))
        dtAUS.Columns.Add("EP_", GetType(System.String))
        dtAUS.Columns.Add("GP_", GetType(System.String))

        ' The progress bar is sized to the number of entries, and UPB.PerformStep advances it once
        ' per entry.
        L_PB_ANZ("EIN", dtEKT.Rows.Count)

        Dim _KA As String = ""
        Dim _KAB As String = ""
        Dim _TL As String = ""
        Dim _NR As String = ""
        Dim _BEZ As String = ""
        Dim _ME As String = ""
        Dim _STD As String = ""
        Dim _KOS As String = ""
        Dim _FAK As String = ""
        Dim _LEI As String = ""
        Dim _OZ As String = ""
        Dim _EP As String = ""
        Dim _GP As String = ""
        Dim _txp As String = ""
        Dim _lvp As String = ""

        Dim _mep As String = ""

        Dim _SL_MENGE As String = ""
        Dim _KPEP As String = ""
        Dim _art As String = ""
        Dim v_pos As Integer

        ' alle EKT's durchlaufen
        nrPROTO = 0
        ' v_pos carries the index into dtKABKOA_ALLE that is used for KBEZ, MIT_FAK, MIT_LEI, BFAK
        ' and ML of the current entry.
        v_pos = 0

        For _punkt As Integer = 0 To dtEKT.Rows.Count - 1

            UPB.PerformStep()
            Application.DoEvents()
            ' The wait cursor is set again on each pass because Application.DoEvents lets queued
            ' messages run, and those can put the cursor back.
            Cursor.Current = Cursors.WaitCursor

            _art = iBSStr(dtEKT.Rows(_punkt).Item("ART")).Trim
            _KA = iBSStr(dtEKT.Rows(_punkt).Item("KA")).Trim
            Call KAS210_LEKA("A", _KA, v_pos)
            ' DollarStatus 0 after the KA lookup means the row at v_pos supplies KBEZ. Any other
            ' status adds " · ????" to the KA text instead.
            If DollarStatus = 0 Then
                _KA = _KA + " · " + iBSStr(dtKABKOA_ALLE.Rows(v_pos).Item("KBEZ")).Trim
            Else
                _KA = _KA + " · ????"
            End If
            _TL = iBSStr(dtEKT.Rows(_punkt).Item("TL")).Trim
            _NR = iBSStr(dtEKT.Rows(_punkt).Item("NR")).Trim
            _BEZ = iBSStr(dtEKT.Rows(_punkt).Item("BEZ")).Trim
            _ME = iBSStr(dtEKT.Rows(_punkt).Item("ME")).Trim
            ' An entry shows either hours or cost, never both. With STD 0 and KOS 12.5 the row
            ' shows KOS "12.50" and an empty STD. With STD 0.75 it shows "0.7500" and an empty
            ' KOS.
            If iBSDec(dtEKT.Rows(_punkt).Item("STD")) = 0 Then
                _KOS = iBSDec(dtEKT.Rows(_punkt).Item("KOS")).ToString("###,###,##0.00")
                _STD = ""
            Else
                _STD = iBSDec(dtEKT.Rows(_punkt).Item("STD")).ToString("###,###,##0.0000")
                _KOS = ""
            End If
            _FAK = iBSDec(dtEKT.Rows(_punkt).Item("FAK")).ToString("###,###,##0.000")
            _LEI = iBSDec(dtEKT.Rows(_punkt).Item("LEI")).ToString("###,###,##0.000")

            ' An entry without an OZ gets "???" in DOZ and OZ_ and empty LV and price columns, and
            ' no price is worked out for it.
            If iBSStr(dtEKT.Rows(_punkt).Item("OZ")).Trim = "" Then
                dtAUS.Rows.Add(False, _KA, _art, "???", "", "", "", _TL, _NR, _BEZ, _ME, _STD, _KOS, _FAK, _LEI, "???", "", "")
            Else
                _OZ = iBSStr(dtEKT.Rows(_punkt).Item("OZ"))
                Try
                    ' G_DROZ, set through this call, goes into the DOZ column of the row added
                    ' below.
                    Call KAS113_LSHIFT(_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                                       G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    ' L_OZ_LESEN fills the quantity, unit and text of the position. L_TL_LESEN
                    ' then overwrites _TL and sets _SL_MENGE and _KPEP, which both feed the price
                    ' formula.
                    Call L_OZ_LESEN(_OZ, _lvp, _mep, _txp)
                    Call L_TL_LESEN(_OZ, _TL, _SL_MENGE, _KPEP)
                    ' When the cost type has no MIT_FAK, both factor terms become 1, so they drop
                    ' out of the product. The shown FAK then also reads "1". MIT_LEI works the
                    ' same way for the divisor.
                    If iBSBool(dtKABKOA_ALLE.Rows(v_pos).Item("MIT_FAK")) = False Then
                        _FAK = "1"
                        _SL_MENGE = "1"
                    End If

                    If iBSBool(dtKABKOA_ALLE.Rows(v_pos).Item("MIT_LEI")) = False Then
                        _LEI = "1"
                        _KPEP = "1"
                    End If

                    ' Cost case: EP = KOS·KOF·BFAK·FAK·SL_MENGE / (LEI·KPEP), rounded to 2 places
                    ' away from zero. For example 10·1.2·1.5·2·1 / (4·1) = 9, shown as "9.00". A
                    ' zero LEI or KPEP makes the Decimal division throw, and the Catch below
                    ' reports that entry.
                    If iBSDec(dtEKT.Rows(_punkt).Item("STD")) = 0 Then
                        _EP = Math.Round(iBSDec(dtEKT.Rows(_punkt).Item("KOS")) * iBSDec(dtEKT.Rows(_punkt).Item("KOF")) *
                                iBSDec(dtKABKOA_ALLE.Rows(v_pos)("BFAK") * iBSDec(_FAK) * iBSDec(_SL_MENGE) / (iBSDec(_LEI) * iBSDec(_KPEP))), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    Else
                        ' Hours case: ML is also a factor. STD 0.5, KOF 1, BFAK 1, ML 50 with all
                        ' other factors 1 gives EP "25.00". AwayFromZero turns 2.345 into 2.35,
                        ' not the 2.34 that banker's rounding would give.
                        _EP = Math.Round(iBSDec(dtEKT.Rows(_punkt).Item("STD")) * iBSDec(dtEKT.Rows(_punkt).Item("KOF")) *
                                iBSDec(dtKABKOA_ALLE.Rows(v_pos)("BFAK") * iBSDec(dtKABKOA_ALLE.Rows(v_pos)("ML") * iBSDec(_FAK) * iBSDec(_SL_MENGE) / (iBSDec(_LEI) * iBSDec(_KPEP)))), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    End If

                    ' GP is the formatted EP times the LV quantity from KABPOS. EP 9.00 with
                    ' quantity 12.500 gives "112.50".
                    _GP = Math.Round(iBSDec(_EP) * iBSDec(_lvp), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                    dtAUS.Rows.Add(False, _KA, _art, G_DROZ, _lvp, _mep, _txp, _TL, _NR, _BEZ, _ME, _STD, _KOS, _FAK, _LEI, _OZ, _EP, _GP)

                Catch ex As Exception
                    ' A failure inside one entry is logged and reported with the entry's NR and
                    ' OZ. The buttons are OK and Abbruch.
                    Dim _ErrorLog As New Fehlermeldung(New StackTrace, ex)
                    ASKText = ""
                    PutItemID(ASKText, "T0", _
                                "Anzeigeproblem an EKT/Position: " & dtEKT.Rows(_punkt).Item("NR") & "/" & _OZ)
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
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    ' A DollarStatus above 1 ends the loop; the grid then shows the rows
                    ' collected so far. Any other answer goes on with the next entry.
                    If DollarStatus > 1 Then Exit For
                End Try

            End If
        Next

        ' The grid is bound only after the loop, so all rows appear together.
        EKANZ.Show()
        EKANZ.DataSource = dtAUS
        L_PB_ANZ("AUS", 0)
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reads the first KABPOS row that matches the company, project and OZ into the three ByRef
    ''' outputs. The LV quantity gets three decimals, and dimension and text are trimmed.
    ''' </summary>
    Private Sub L_OZ_LESEN(ByRef _oz_ As String, ByRef _lvp As String,
                           ByRef _mep As String, ByRef _txp As String)

        ' The outputs are cleared first because the caller reuses the same variables for every
        ' entry. If the query fails, they stay empty instead of keeping the previous position's
        ' values.
        _lvp = ""
        _mep = ""
        _txp = ""

        Dim cmdDBK As New Odbc.OdbcCommand
        cmdDBK.Parameters.Clear()
        Try
            cmdDBK.Connection = cnnPGMKAIBS

            cmdDBK.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

            cmdDBK.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDBK.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDBK.Parameters.Add("OZ", OdbcType.Char).Value = _oz_

            cmdDBK.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdDBK
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' No matching position gives "??" in all three outputs, so the row still shows, with
            ' placeholders.
            If dtKABPOS.Rows.Count = 0 Then
                _lvp = "??"
                _mep = "??"
                _txp = "??"
            Else
                _lvp = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000")
                _mep = iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim
                _txp = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim
            End If

        Catch ex As Exception
            Dim _ErrorLog As New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not cmdDBK Is Nothing Then cmdDBK.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Hands the OZ_ value of the active row back under the key "OZ" and closes the form. For an
    ''' entry without an OZ that value is "???". If there is no active row, the Catch leaves the
    ''' form open.
    ''' </summary>
    Private Sub EKANZ_DoubleClick(sender As Object, e As EventArgs) Handles EKANZ.DoubleClick
        Try
            PutItemID(VerbindungsOffizier, "OZ", EKANZ.ActiveRow.Cells("OZ_").Value)
        Catch ex As Exception
            Exit Sub
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only Space is handled here. It flips MAR on the active row and then sets e.Handled so the
    ''' grid does not process the key as well.
    ''' </summary>
    Private Sub EKANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles EKANZ.KeyDown
        Dim _Row As UltraGridRow

        _Row = EKANZ.ActiveRow

        Select Case e.KeyValue
            Case Keys.Space
                If _Row Is Nothing Then Exit Sub
                If EKANZ.ActiveRow.Cells("MAR").Value = True Then
                    EKANZ.ActiveRow.Cells("MAR").Value = False
                Else
                    EKANZ.ActiveRow.Cells("MAR").Value = True
                End If

                EKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ToggleCellSel, False, False)
                e.Handled = True
                Exit Sub
        End Select

    End Sub
    ''' <summary>
    ''' Sorting on MAR is used as a mark switch: each top-band row's MAR value is inverted. The sort
    ''' itself is not cancelled.
    ''' </summary>
    Private Sub EKANZ_BeforeSortChange(sender As Object, e As BeforeSortChangeEventArgs) Handles EKANZ.BeforeSortChange
        Dim _EKT As UltraGrid
        Dim _SortCols As String
        Dim _Row As UltraGridRow
        'Wenn mehrere gruppieren und danach sortieren, dann sollte nur das oberste gruppieren ausgeführt werden

        Try
            ' Child bands return here, and that also skips the row colouring at the end.
            If e.Band.Index > 0 Then
                Exit Sub
            End If
            _EKT = sender
            If e.SortedColumns.Count > 0 Then
                _SortCols = ""
                If (e.SortedColumns(0).Key.ToUpper = "MAR") Then
                    For Each _Row In EKANZ.Rows
                        If _Row.Cells("MAR").Value = True Then
                            _Row.Cells("MAR").Value = False
                        Else
                            _Row.Cells("MAR").Value = True
                        End If
                    Next

                    ' The button text follows the new state of the first row only. With no rows,
                    ' Rows(0) throws, the error is logged, and the colouring step is skipped.
                    If EKANZ.Rows(0).Cells("MAR").Value = False Then
                        B_MARK.Text = "Alle Markieren"
                    Else
                        B_MARK.Text = "Alle Demarkieren"
                    End If

                End If
            End If
        Catch ex As Exception
            Dim ErrorLog As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        ' With ZEBRA_EIN set, every band gets AKT_ZEILE_V as the foreground colour and AKT_ZEILE_H
        ' as the background colour of its active row.
        If ZEBRA_EIN = True Then
            Try
                For Each Band As Infragistics.Win.UltraWinGrid.UltraGridBand In EKANZ.DisplayLayout.Bands
                    With Band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next

            Catch ex As Exception
                Dim _ErrorLog As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
        End If
    End Sub

End Class
