' Loads invoice headers from KABRKO into the RKANZ grid, where the user marks rows for printing,
' and also opens the ListLabel designer on the LLDRUCK print data and adds page-break rows to it.
' L_RK_LIST reads the form's filter state (H_TYP, DD_BKR, SUEIN, KABRK300_RNR, KABRK300_ANZ and
' CB_EMAIL). It fills dtKABRKO, copies the matching rows into dtRKO with a DRUK print flag and a
' billing e-mail, and binds dtRKO to the grid. The grid handlers then toggle DRUK by keyboard or
' mouse, and they ignore input while StartMerker is set. Messages to the user go through
' BAR_Global.ASKText, which is reset, filled slot by slot with PutItemID and then shown by
' BAR_Subs.ASK.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data.Odbc
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS

Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Appends a page-break marker row to the POSITION table of LLDRUCK. The row is keyed by
    ''' invoice number and distributor joined with a dot, so _renr "4711" with verteiler_nr "2"
    ''' gives "4711.2".
    ''' </summary>
    Private Sub L_GR999(ByVal _renr As String)
        Dim ldrow As DataRow = LLDRUCK.Tables("POSITION").NewRow
        ldrow = LLDRUCK.Tables("POSITION").NewRow
        ldrow("Rechnungsnummer.Verteiler") = _renr & "." & verteiler_nr
        ldrow("Rechnungsnummer") = _renr
        ldrow("Verteiler") = verteiler_nr
        ldrow("GRUPPE") = "NeueSeite"
        LLDRUCK.Tables("POSITION").Rows.Add(ldrow)
    End Sub

    ''' <summary>
    ''' Opens the interactive designer for the template file _vorlage. The Using block disposes the
    ''' ListLabel instance on every exit path, including the early Exit Sub calls.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)
        Using llp As New combit.Reporting.ListLabel
            Try
                ' If the licence cannot be applied, the error is reported and the designer is
                ' never opened.
                llp.LicensingInfo = GL.iBSVariable.GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim stack As New StackTrace()
                Dim f As New GL.Fehlermeldung(stack, ex, False, "")
                Exit Sub
            End Try

            ' The designer is bound to LLDRUCK with RKOPF as the driving table, and master data is
            ' offered as fields. The template is set directly and the file-selection dialog is
            ' suppressed, so the designer always opens _vorlage.
            llp.CompressStorage = True
            llp.DataSource = LLDRUCK
            llp.DataMember = "RKOPF"
            llp.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsFields
            llp.AutoDialogTitle = "Vorlagen-Name: KAL380..."
            llp.AutoProjectType = combit.Reporting.LlProject.List
            llp.AutoProjectFile = _vorlage
            llp.AutoShowSelectFile = False
            Try
                ' A designer failure is not rethrown. It is shown as a one-button message with the
                ' exception text in the first text slot, and every other text and button slot is
                ' cleared.
                llp.Design()
            Catch ex As Exception
                BAR_Global.ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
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
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Exit Sub
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Builds the invoice selection list. It picks one of five queries, fills dtKABRKO, turns each
    ''' qualifying row into a dtRKO row with a preset print flag and an e-mail address, and then
    ''' binds dtRKO to RKANZ.
    ''' </summary>
    Private Sub L_RK_LIST()

        Try

            Cursor.Current = Cursors.WaitCursor

            ' The grid is unbound and hidden while loading and is shown again only after a
            ' successful load, so an early exit leaves it hidden and empty.
            RKANZ.DataSource = Nothing
            RKANZ.Hide()

            BAR_Global.ASKText = ""

            Dim JAHR As Integer = 0
            Dim BKR As Integer = 0

            ' Only type "R" takes year and period from DD_BKR, in the form "year.period". A value
            ' without a dot throws here, and the outer Catch ends the listing with an error
            ' message. For every other type, year and period stay 0.
            If H_TYP.Value = "R" Then
                Dim _jahr_bkr() As String = DD_BKR.Value.split("."c)
                JAHR = iBSInt(_jahr_bkr(0))
                BKR = iBSInt(_jahr_bkr(1))
            End If
            If H_TYP.Value = "A" Or H_TYP.Value = "W" Then
                JAHR = 0
                BKR = 0
            End If

            Dim cmn As New OdbcCommand
            cmn.Parameters.Clear()
            cmn.Connection = cnnPGMKAIBS

            ' A preset invoice number in KABRK300_RNR overrides SUEIN and fetches exactly that
            ' invoice. Otherwise SUEIN picks the mode: empty lists all except KZ "B" and "S",
            ' "monat" lists KZ_SAMMEL "M", "neue" lists KZ "N", and any other text is a search
            ' term.
            If KABRK300_RNR = "" Then
                If SUEIN.Value = "" Then
                    ' ODBC parameters bind by position, so the Add calls must follow the order of
                    ' the question marks. Repeated names such as KZ twice do no harm here.
                    cmn.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND KZ <> ? AND KZ <> ? AND NUMMER > ? ORDER BY NUMMER ASC"
                    cmn.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
                    cmn.Parameters.Add("TYP", OdbcType.Char).Value = H_TYP.Value
                    cmn.Parameters.Add("JAHR", OdbcType.Int).Value = JAHR
                    cmn.Parameters.Add("BKR", OdbcType.Int).Value = BKR
                    cmn.Parameters.Add("KZ", OdbcType.Char).Value = "B"
                    cmn.Parameters.Add("KZ", OdbcType.Char).Value = "S"
                    cmn.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                ElseIf SUEIN.Value = "monat" Then
                    cmn.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER > ? AND KZ_SAMMEL = ? ORDER BY NUMMER ASC"
                    cmn.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
                    cmn.Parameters.Add("TYP", OdbcType.Char).Value = H_TYP.Value
                    cmn.Parameters.Add("JAHR", OdbcType.Int).Value = JAHR
                    cmn.Parameters.Add("BKR", OdbcType.Int).Value = BKR
                    cmn.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                    cmn.Parameters.Add("KZ_SAMMEL", OdbcType.Char).Value = "M"
                ElseIf SUEIN.Value = "neue" Then
                    cmn.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER > ? AND KZ = ? ORDER BY NUMMER ASC"
                    cmn.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
                    cmn.Parameters.Add("TYP", OdbcType.Char).Value = H_TYP.Value
                    cmn.Parameters.Add("JAHR", OdbcType.Int).Value = JAHR
                    cmn.Parameters.Add("BKR", OdbcType.Int).Value = BKR
                    cmn.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                    cmn.Parameters.Add("KZ", OdbcType.Char).Value = "N"
                Else
                    cmn.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER > ? AND (LOWER(NUMMER) LIKE ? OR LOWER(AG_NAME1) LIKE ? OR LOWER(AG_NAME2) LIKE ? OR LOWER(TEXT_01) LIKE ?  OR LOWER(TEXT_02) LIKE ?) ORDER BY NUMMER ASC"
                    cmn.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
                    cmn.Parameters.Add("TYP", OdbcType.Char).Value = H_TYP.Value
                    cmn.Parameters.Add("JAHR", OdbcType.Int).Value = JAHR
                    cmn.Parameters.Add("BKR", OdbcType.Int).Value = BKR
                    cmn.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                    ' The search term is lowercased and wrapped in percent signs, for example
                    ' "Meyer" becomes "%meyer%". It is compared with LOWER() of the invoice
                    ' number, both names and both texts, which makes the search case-insensitive
                    ' substring matching.
                    cmn.Parameters.Add("NUMMER", OdbcType.Char).Value = "%" & LCase(iBSStr(SUEIN.Value)) & "%"
                    cmn.Parameters.Add("AG_NAME1", OdbcType.Char).Value = "%" & LCase(iBSStr(SUEIN.Value)) & "%"
                    cmn.Parameters.Add("AG_NAME2", OdbcType.Char).Value = "%" & LCase(iBSStr(SUEIN.Value)) & "%"
                    cmn.Parameters.Add("TEXT_01", OdbcType.Char).Value = "%" & LCase(iBSStr(SUEIN.Value)) & "%"
                    cmn.Parameters.Add("TEXT_02", OdbcType.Char).Value = "%" & LCase(iBSStr(SUEIN.Value)) & "%"
                End If
            Else
                cmn.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
                cmn.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
                cmn.Parameters.Add("TYP", OdbcType.Char).Value = H_TYP.Value
                cmn.Parameters.Add("JAHR", OdbcType.Int).Value = JAHR
                cmn.Parameters.Add("BKR", OdbcType.Int).Value = BKR
                cmn.Parameters.Add("NUMMER", OdbcType.Char).Value = KABRK300_RNR
            End If

            Try
                cmn.CommandType = CommandType.Text
                daKABRKO.SelectCommand = cmn
                dtKABRKO = New DataTable
                ' dtKABRKO is replaced by a new table on each call, so rows from an earlier
                ' listing never remain.
                daKABRKO.Fill(dtKABRKO)

                ' An empty result is handled by mode. "monat" shows a message, clears SUEIN,
                ' focuses the grid and exits. "neue" sets DollarStatus to -1 and exits without a
                ' message. Empty SUEIN shows a message and exits.
                If dtKABRKO.Rows.Count = 0 Then
                    If SUEIN.Value = "monat" Then
                        BAR_Global.ASKText = ""
                        PutItemID(ASKText, "T0", "Es gibt 'noch' keine Rechnung als Monatsbasis!")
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
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                        SUEIN.Value = ""
                        RKANZ.Focus()
                        Exit Sub
                    ElseIf SUEIN.Value = "neue" Then
                        BAR_Global.DollarStatus = -1
                        Exit Sub
                    ElseIf SUEIN.Value = "" Then
                        BAR_Global.ASKText = ""
                        PutItemID(ASKText, "T0", "Es ist noch kein Datensatz vorhanden [oder nur noch verbuchte Rechnungen vorhanden].")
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
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                        Exit Sub
                    Else
                        ' Unlike the other empty cases, a search term with no hits does not exit:
                        ' after the message the code continues with zero rows and binds an empty
                        ' list.
                        BAR_Global.ASKText = ""
                        PutItemID(ASKText, "T0", "Keinen Datensatz mit dem Suchbegriff '" & SUEIN.Value & "' gefunden")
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
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                        SUEIN.Focus()
                    End If

                End If

                ' PB_ANZ is the progress bar's maximum and TLAktuell the full row count. When
                ' KABRK300_ANZ is empty the bar is capped at 100, to match the loop's cut-off at
                ' the hundredth index.
                Dim PB_ANZ As Integer = dtKABRKO.Rows.Count
                TLAktuell = dtKABRKO.Rows.Count

                If KABRK300_ANZ = "" Then
                    If PB_ANZ > 100 Then
                        PB_ANZ = 100
                    End If
                End If

                L_PB_ANZ("EIN", PB_ANZ)

                dtRKO = New DataTable

                dtRKO.Columns.Add("DRUK", GetType(Boolean))
                dtRKO.Columns.Add("RENR", GetType(String))
                dtRKO.Columns.Add("AG01", GetType(String))
                dtRKO.Columns.Add("TE01", GetType(String))
                dtRKO.Columns.Add("KZ__", GetType(String))
                dtRKO.Columns.Add("MAIL", GetType(String))

                Dim selected_all As Boolean = False

                Dim av_z, av_n As Int32

                av_n = 0
                For av_z = 0 To dtKABRKO.Rows.Count - 1

                    Dim Y04_KONTO As String = iBSStr(dtKABRKO.Rows(av_z)("NUMMER")).Trim

                    ' Only rows whose period and year equal the values used in the query are
                    ' counted on the progress bar and listed.
                    If iBSInt(dtKABRKO.Rows(av_z)("BKR")) = BKR And iBSInt(dtKABRKO.Rows(av_z)("JAHR")) = JAHR Then
                        UPB.PerformStep()
                        ' The status text, and with an empty KABRK300_ANZ the cut-off, fire only
                        ' on a listed row whose index is a nonzero multiple of 100. With 250
                        ' matching rows, rows 0 to 99 are listed and the loop ends on index 100.
                        av_n = av_z Mod 100
                        If av_n = 0 And av_z > 0 Then
                            iBS_SetStatusText("Einlesen der Rechnungen... ['" & av_z & "' von'" & PB_ANZ & "'] aktiv...")
                            Me.Refresh()
                            If KABRK300_ANZ = "" Then
                                Exit For
                            End If
                        End If

                        Dim A20_RENR As String = iBSStr(dtKABRKO.Rows(av_z)("NUMMER")).Trim
                        Dim AG01 As String = iBSStr(dtKABRKO.Rows(av_z)("AG_NAME1")).Trim
                        Dim TE01 As String = iBSStr(dtKABRKO.Rows(av_z)("TEXT_01")).Trim
                        Dim KZ__ As String = iBSStr(dtKABRKO.Rows(av_z)("KZ")).Trim

                        ' The print flag starts checked in the "monat" mode, for invoices with KZ
                        ' "N", and for a single preset invoice. All other rows start unchecked.
                        selected_all = False

                        If SUEIN.Value = "monat" Then
                            selected_all = True
                        End If
                        If KZ__ = "N" Then
                            selected_all = True
                        End If
                        If KABRK300_RNR <> "" Then
                            selected_all = True
                        End If

                        Dim MAIL As String = ""

                        ' The invoice's own FAKT_E_MAIL wins whenever it is not blank. Otherwise,
                        ' with CB_EMAIL checked and a customer number KD above 0, the address
                        ' comes from the debtor record ("D") in FIPERS. Any error here is
                        ' swallowed and leaves MAIL as it stood.
                        Try
                            If CB_EMAIL.Checked And iBSInt(dtKABRKO.Rows(av_z)("KD")) > 0 Then
                                Dim cmn_f As New OdbcCommand
                                cmn_f.Parameters.Clear()
                                ' The lookup runs on the second connection, cnnPGMDBIBS, and uses
                                ' AppVar.FIRMA instead of BAR_Global.ALF_FNR.
                                cmn_f.Connection = cnnPGMDBIBS
                                cmn_f.CommandText = "SELECT * FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND KTO = ?"
                                cmn_f.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                                cmn_f.Parameters.Add("KTOA", OdbcType.Char).Value = "D"
                                cmn_f.Parameters.Add("KTO", OdbcType.Int).Value = iBSInt(dtKABRKO.Rows(av_z)("KD"))
                                cmn_f.CommandType = CommandType.Text
                                daFIPERS.SelectCommand = cmn_f
                                dtFIPERS = New DataTable
                                daFIPERS.Fill(dtFIPERS)
                                If dtFIPERS.Rows.Count > 0 Then
                                    ' Takes the last row of dtFIPERS. The table is created anew
                                    ' for each invoice.
                                    MAIL = iBSStr(dtFIPERS.Rows(dtFIPERS.Rows.Count - 1)("FAKT_E_MAIL")).Trim
                                End If
                            End If

                            If iBSStr(dtKABRKO.Rows(av_z)("FAKT_E_MAIL")).Trim <> "" Then
                                MAIL = iBSStr(dtKABRKO.Rows(av_z)("FAKT_E_MAIL")).Trim
                            End If

                        Catch ex As Exception

                        End Try

                        Try
                            ' The values must follow the column order set up for dtRKO: DRUK,
                            ' RENR, AG01, TE01, KZ__, MAIL. A failure here reports the error and
                            ' leaves without binding the grid.
                            dtRKO.Rows.Add(selected_all, A20_RENR, AG01, TE01, KZ__, MAIL)
                        Catch ex As Exception
                            Dim stack As New StackTrace()
                            Dim f As New GL.Fehlermeldung(stack, ex, False, "")
                            Exit Sub
                        End Try

                    End If

                Next

                RKANZ.DataSource = dtRKO
                RKANZ.Show()

                ' "monat" and "neue" apply to a single load only. They are cleared afterwards, so
                ' the next call lists with the default filter.
                If SUEIN.Value = "monat" Then
                    SUEIN.Value = ""
                End If
                If SUEIN.Value = "neue" Then
                    SUEIN.Value = ""
                End If

            Catch ex As Exception
                Dim stack As New StackTrace()
                Dim f As New GL.Fehlermeldung(stack, ex, False, "")
                Exit Sub
            End Try

            cmn.Dispose()

        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim f As New GL.Fehlermeldung(stack, ex, False, "")
        End Try

        ' Every Exit Sub above returns before the cursor is reset and the progress bar is switched
        ' off.
        Cursor.Current = Cursors.Arrow

        L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' Enter moves to the next row, End jumps to the last row, and Space toggles DRUK on the active
    ''' row and then advances. Unlike a click, Space changes neither the row selection nor the
    ''' colour.
    ''' </summary>
    Private Sub RKANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles RKANZ.KeyDown

        If StartMerker Then
            Exit Sub
        End If

        Select Case e.KeyValue
            Case 13
                Me.RKANZ.PerformAction(UltraWinGrid.UltraGridAction.NextRow, True, True)
                e.Handled = True
            Case 35
                Me.RKANZ.PerformAction(UltraWinGrid.UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True
            Case 32
                If Me.RKANZ.ActiveRow Is Nothing Then Exit Sub
                If Me.RKANZ.ActiveRow.Cells("DRUK").Value = True Then
                    Me.RKANZ.ActiveRow.Cells("DRUK").Value = False
                Else
                    Me.RKANZ.ActiveRow.Cells("DRUK").Value = True
                End If
                Me.RKANZ.PerformAction(UltraWinGrid.UltraGridAction.NextRow, False, False)
                e.Handled = True
        End Select

    End Sub

    Private Sub RKANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles RKANZ.AfterRowActivate

        If StartMerker Then
            Exit Sub
        End If

        If RKANZ.ActiveRow Is Nothing Then Exit Sub

        If ichbinzugange Then Exit Sub

    End Sub

    ''' <summary>
    ''' A click on any cell toggles the row's print flag. The row selection and background follow
    ''' the flag: checked rows turn aqua and are selected, while unchecked rows return to
    ''' POANZ_FARBE_H1 and are deselected.
    ''' </summary>
    Private Sub RKANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles RKANZ.ClickCell

        If StartMerker Then
            Exit Sub
        End If

        If RKANZ.ActiveRow Is Nothing Then Exit Sub

        If Me.RKANZ.ActiveRow.Cells("DRUK").Value = True Then
            Me.RKANZ.ActiveRow.Cells("DRUK").Value = False
            Me.RKANZ.ActiveRow.Selected = False
            Me.RKANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
        Else
            Me.RKANZ.ActiveRow.Cells("DRUK").Value = True
            Me.RKANZ.ActiveRow.Selected = True
            Me.RKANZ.ActiveRow.Appearance.BackColor = Color.Aqua
        End If

    End Sub

End Class
