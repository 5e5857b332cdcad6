' Looks up a wage-rate record (KASLON) or a device record (KASGER) by number and writes it into a
' row of the EKANZ grid. L_ANZ_KASLON works from row _i of dtKASEKT, prices the entry through its
' cost type (L_LESE_KASKOA, which fills dtKASKOA), adds to the running totals tlsum_h and tlsum_e,
' and fills the grid row at the shared cursor ekt_i before advancing it. L_LESE_KASLON and
' L_LESE_KASGER instead overwrite a given grid row with a fresh, unpriced entry. All three share
' the form-level adapters and tables, DollarStatus and ASKText, and report missing records through
' the ASK dialog.
Imports GL
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Deklarationen "

#End Region

#Region " Lese "

    ''' <summary>
    ''' Turns row _i of dtKASEKT into one display row. It either exits after reporting a missing
    ''' rate or cost type, or writes the row at ekt_i and updates both totals.
    ''' </summary>
    Private Sub L_ANZ_KASLON(ByVal _snr As String, ByVal _i As Integer)

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? markers by position, so the three Parameters.Add calls must stay in
            ' this order: firm, catalog, number.
            cmd.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
            cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_lo
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _snr
            cmd.CommandType = CommandType.Text
            daKASLON.SelectCommand = cmd
            dtKASLON = New DataTable
            dtKASLON.Clear()
            daKASLON.Fill(dtKASLON)

            If dtKASLON.Rows.Count = 0 Then

                'Fehlermeldung
                If DruckenAktiv = True Then DollarStatus = -1 : Exit Sub

                ' T0 carries the message, B0 the single OK label, and the remaining text and
                ' button slots are cleared before ASK is called.
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Der Lohnsatz '" & _snr & "' ist nicht vorhanden!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                ' Unlike the print path, the interactive path sets DollarStatus to 0 before
                ' showing the dialog.
                DollarStatus = 0
                ASK()

                Exit Sub

            End If

        Catch ex As Exception
            ' Any database error is handed to Fehlermeldung. Exit Sub still runs the Finally
            ' block, so the command is disposed on every path.
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If Not IsNothing(cmd) Then cmd.Dispose() : cmd = Nothing
        End Try

        ' Past the Try, dtKASLON holds at least one row, because the empty case has already left
        ' the method; only row 0 is used.
        Dim _art As String = iBSStr(dtKASEKT.Rows(_i)("ART")).Trim
        Dim _stamm As String = iBSStr(dtKASEKT.Rows(_i)("STAMM")).Trim

        ' _snr is replaced by the stored, trimmed number, so the grid shows the database spelling
        ' rather than the caller's argument.
        _snr = iBSStr(dtKASLON.Rows(0)("NUMMER")).Trim
        Dim _bez As String = iBSStr(dtKASLON.Rows(0)("BEZ")).Trim
        Dim _me As String = iBSStr(dtKASLON.Rows(0)("ME")).Trim
        Dim _std As Decimal = iBSDec(dtKASLON.Rows(0)("STD"))
        Dim _ka As String = iBSStr(dtKASLON.Rows(0)("KA")).Trim

        ' A negative DollarStatus after this call is treated as "cost type not found". Otherwise
        ' row 0 of dtKASKOA supplies the cost-type values below.
        L_LESE_KASKOA(_ka)

        'Kostenart einlesen
        If DollarStatus < 0 Then

            'Fehlermeldung
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Die Kostenart '" & _ka & "' im Lohnsatz '" & _snr & "' ist nicht vorhanden!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()

        Else

            Dim _kaof As Decimal = iBSDec(dtKASEKT.Rows(_i)("KOF"))
            Dim _kaart As String = iBSStr(dtKASKOA.Rows(0)("ART")).Trim
            Dim _mit_fak As String = "T"
            ' MIT_FAK and MIT_LEI decide whether the row's factor and performance values take part
            ' in the price. A false flag turns the value into a neutral 1.
            If iBSBool(dtKASKOA.Rows(0)("MIT_FAK")) = False Then _mit_fak = "F"
            Dim _mit_lei As String = "T"
            If iBSBool(dtKASKOA.Rows(0)("MIT_LEI")) = False Then _mit_lei = "F"

            Dim _bfa_k As Decimal = iBSDec(dtKASKOA.Rows(0)("BFAK"))
            Dim _ml As Decimal = iBSDec(dtKASKOA.Rows(0)("ML"))
            ' Rate per hour, rounded half away from zero. For example, ML 40 and BFAK 1.1 give
            ' 44.00.
            Dim _betr_bfa As Decimal = Math.Round(_ml * _bfa_k, 2, MidpointRounding.AwayFromZero)

            _std = iBSDec(dtKASLON.Rows(0)("STD"))
            ' Hours are added to tlsum_h only when the cost type was found, matching the rows that
            ' actually reach the grid.
            tlsum_h = tlsum_h + _std

            Dim _fak As Decimal = iBSDec(dtKASEKT.Rows(_i)("FAK"))
            If _mit_fak = "F" Then _fak = 1

            Dim _lei As Decimal = iBSDec(dtKASEKT.Rows(_i)("LEI"))
            If _mit_lei = "F" Then _lei = 1

            ' A stored LEI of 0 is replaced by 1 so that the division below cannot fail.
            If _lei = 0 Then _lei = 1

            ' For example, STD 2.5, rate 44.00, FAK 1.2, KOF 1 and LEI 2 give 2.5·44·1.2·1/2 =
            ' 66.00, which is also added to tlsum_e.
            Dim _einzel As Decimal = Math.Round(((_std * _betr_bfa * _fak * _kaof) / _lei), 2, MidpointRounding.AwayFromZero)
            tlsum_e = tlsum_e + _einzel

            ' ekt_i is a form-level cursor, so the grid row at that index must already exist.
            ' Successive calls fill consecutive rows.
            EKANZ.Rows(ekt_i).Cells("ART").Value = _art
            EKANZ.Rows(ekt_i).Cells("SNR").Value = _snr
            EKANZ.Rows(ekt_i).Cells("KAT").Value = iBSStr(dtKASEKT.Rows(_i)("KATALOG")).Trim
            EKANZ.Rows(ekt_i).Cells("BEZ").Value = _bez
            EKANZ.Rows(ekt_i).Cells("ME_").Value = _me
            EKANZ.Rows(ekt_i).Cells("KA_").Value = _ka
            EKANZ.Rows(ekt_i).Cells("EIN").Value = _std.ToString("###,###,##0.0000")
            EKANZ.Rows(ekt_i).Cells("KOF").Value = _kaof.ToString("#0.0000")
            ' A coefficient of 0 or 1 is shown as an empty cell.
            If _kaof = 0 Or _kaof = 1 Then EKANZ.Rows(ekt_i).Cells("KOF").Value = ""
            EKANZ.Rows(ekt_i).Cells("RAF").Value = iBSStr(dtKASEKT.Rows(_i)("RAF")).Trim
            ' FAK and LEI cells show the values stored in dtKASEKT, not the 1s substituted for the
            ' calculation.
            EKANZ.Rows(ekt_i).Cells("FAK").Value = iBSDec(dtKASEKT.Rows(_i)("FAK"))
            EKANZ.Rows(ekt_i).Cells("RAL").Value = iBSStr(dtKASEKT.Rows(_i)("RAL")).Trim
            EKANZ.Rows(ekt_i).Cells("LEI").Value = iBSDec(dtKASEKT.Rows(_i)("LEI"))
            EKANZ.Rows(ekt_i).Cells("STD").Value = _std
            EKANZ.Rows(ekt_i).Cells("EP_").Value = _einzel
            EKANZ.Rows(ekt_i).Cells("BFA").Value = _betr_bfa.ToString("##0.00") & " €"

            ' The cursor advances only after a row was written, so failed lookups leave no gaps.
            ekt_i = ekt_i + 1

        End If

    End Sub

    ''' <summary>
    ''' Replaces grid row _i with the wage rate _snr. It clears the catalog and adjustment columns
    ''' and leaves the price at 0, without touching ekt_i or the totals.
    ''' </summary>
    Private Sub L_LESE_KASLON(ByVal _snr As String, ByVal _i As Integer)

        ' Cleared first so that a stale negative status from earlier work cannot be mistaken for a
        ' failed cost-type lookup below.
        DollarStatus = 0

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
            cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_lo
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _snr
            cmd.CommandType = CommandType.Text
            daKASLON.SelectCommand = cmd
            dtKASLON = New DataTable
            dtKASLON.Clear()
            daKASLON.Fill(dtKASLON)

            ' Unlike L_ANZ_KASLON, there is no print-mode check here, so a missing rate always
            ' raises the dialog.
            If dtKASLON.Rows.Count = 0 Then

                'Fehlermeldung
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Der Lohnsatz '" & _snr & "' ist nicht vorhanden!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()

                Exit Sub

            End If

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If Not IsNothing(cmd) Then cmd.Dispose() : cmd = Nothing
        End Try

        ' ART is copied from the grid's active row, so a row must be active when this runs.
        Dim _art As String = iBSStr(EKANZ.ActiveRow.Cells("ART").Value).Trim
        Dim _ka As String = iBSStr(dtKASLON.Rows(0)("KA")).Trim

        ' Even though no price is written, the cost type must exist; otherwise the row is left
        ' unchanged and only the dialog appears.
        L_LESE_KASKOA(_ka)

        'Kostenart einlesen
        If DollarStatus < 0 Then

            'Fehlermeldung
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Die Kostenart '" & _ka & "' im Lohn '" & _snr & "' ist nicht vorhanden!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()

        Else

            Dim _fak As Decimal = 1
            Dim _mit_fak As String = "T"
            If iBSBool(dtKASKOA.Rows(0)("MIT_FAK")) = False Then _mit_fak = "F"
            Dim _mit_lei As String = "T"
            If iBSBool(dtKASKOA.Rows(0)("MIT_LEI")) = False Then _mit_lei = "F"
            Dim _betr_bfa As Decimal = Math.Round(iBSDec(dtKASKOA.Rows(0)("ML")) * iBSDec(dtKASKOA.Rows(0)("BFAK")), 2, MidpointRounding.AwayFromZero)

            Dim _std As Decimal = iBSDec(dtKASLON.Rows(0)("STD"))
            Dim _einzel As Decimal = Math.Round(_std * _betr_bfa, 2, MidpointRounding.AwayFromZero)

            EKANZ.Rows(_i).Cells("ART").Value = _art
            ' SNR keeps the caller's text as passed, since _snr is not replaced by the stored
            ' number here.
            EKANZ.Rows(_i).Cells("SNR").Value = _snr
            EKANZ.Rows(_i).Cells("KAT").Value = ""
            EKANZ.Rows(_i).Cells("BEZ").Value = iBSStr(dtKASLON.Rows(0)("BEZ")).Trim
            EKANZ.Rows(_i).Cells("ME_").Value = iBSStr(dtKASLON.Rows(0)("ME")).Trim
            EKANZ.Rows(_i).Cells("KA_").Value = _ka
            EKANZ.Rows(_i).Cells("EIN").Value = _std.ToString("###,###,##0.0000")
            EKANZ.Rows(_i).Cells("KOF").Value = ""
            EKANZ.Rows(_i).Cells("RAF").Value = ""
            ' FAK and LEI start at the neutral 1, while EP_ and BFA stay 0 and blank.
            EKANZ.Rows(_i).Cells("FAK").Value = 1
            EKANZ.Rows(_i).Cells("RAL").Value = ""
            EKANZ.Rows(_i).Cells("LEI").Value = 1
            EKANZ.Rows(_i).Cells("STD").Value = _std
            EKANZ.Rows(_i).Cells("BFA").Value = ""
            EKANZ.Rows(_i).Cells("EP_").Value = 0

        End If

    End Sub

    ''' <summary>
    ''' Replaces grid row _i with device _snr, looked up under GE_FIRMA and catalog uk_ge. It writes
    ''' a row with no hours and no price.
    ''' </summary>
    Private Sub L_LESE_KASGER(ByVal _snr As String, ByVal _i As Integer)

        DollarStatus = 0

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            ' There is no ORDER BY here; only row 0 of the result is used.
            cmd.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA
            cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ge
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _snr
            cmd.CommandType = CommandType.Text
            daKASGER.SelectCommand = cmd
            dtKASGER = New DataTable
            dtKASGER.Clear()
            daKASGER.Fill(dtKASGER)

            If dtKASGER.Rows.Count = 0 Then

                'Fehlermeldung
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Das Gerät '" & _snr & "' ist nicht vorhanden!")
                UFModule.PutItemID(ASKText, "T1", "")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()

                Exit Sub

            End If

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If Not IsNothing(cmd) Then cmd.Dispose() : cmd = Nothing
        End Try

        ' As in L_LESE_KASLON, ART comes from the active grid row.
        Dim _art As String = iBSStr(EKANZ.ActiveRow.Cells("ART").Value).Trim
        Dim _ka As String = ""

        EKANZ.Rows(_i).Cells("ART").Value = _art
        EKANZ.Rows(_i).Cells("SNR").Value = _snr
        EKANZ.Rows(_i).Cells("KAT").Value = ""
        EKANZ.Rows(_i).Cells("BEZ").Value = iBSStr(dtKASGER.Rows(0)("BEZ")).Trim
        EKANZ.Rows(_i).Cells("ME_").Value = iBSStr(dtKASGER.Rows(0)("ME")).Trim
        ' The KA_ column takes BEZ from row 0 of dtKASSDA. That table must already hold a row, and
        ' this access lies outside the Try.
        EKANZ.Rows(_i).Cells("KA_").Value = iBSStr(dtKASSDA.Rows(0)("BEZ")).Trim
        ' A device row carries no hours, so EIN is blank and STD and EP_ are 0.
        EKANZ.Rows(_i).Cells("EIN").Value = ""
        EKANZ.Rows(_i).Cells("KOF").Value = ""
        EKANZ.Rows(_i).Cells("RAF").Value = ""
        EKANZ.Rows(_i).Cells("FAK").Value = 1
        EKANZ.Rows(_i).Cells("RAL").Value = ""
        EKANZ.Rows(_i).Cells("LEI").Value = 1
        EKANZ.Rows(_i).Cells("STD").Value = 0
        EKANZ.Rows(_i).Cells("BFA").Value = ""
        EKANZ.Rows(_i).Cells("EP_").Value = 0

    End Sub

#End Region

End Class
