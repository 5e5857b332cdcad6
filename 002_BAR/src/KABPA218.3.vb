' Calculates the quantity and cost share of one component of a position: the position quantity
' from KABPOS is combined with factor and divisor values from KABTL and the caller's own factors,
' and the results are added to running totals passed by reference. Three lookup routines read a
' unit by number from KASMAT, KASGER or KASLON, each filtered by its own firm field, and KASMAT
' also supplies a price. Every query fills form-level adapters and DataTables that are replaced on
' each call. Database errors are reported through Fehlermeldung and end the routine early. Two
' EKANZ grid handlers set status text and remember a cell's value when the cell is activated.
Imports System.Data.Odbc
Imports GL

Partial Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Definitionen"

#End Region

#Region "Kostenberechnung"

    ''' <summary>
    ''' Adds to the totals _sme and _sko, and returns the single quantity in _eme and the combined
    ''' factor in _efak. The totals change only when both the KABPOS row and the KABTL row exist.
    ''' </summary>
    Private Sub L_MENGE(ByRef _oz As String, ByRef _tl As Integer, ByRef _sme As Decimal, ByRef _eme As Decimal, ByRef _eko As Decimal, ByRef _sko As Decimal, ByRef _efak As Decimal, ByRef _elei As Decimal, ByRef _ekof As Decimal, ByRef _mep As String, ByRef _ktx As String, ByRef _lvm As Decimal, ByRef _mif As Boolean, ByRef _mil As Boolean, ByRef _nep As String)

        Dim fak As Decimal = 1
        Dim lei As Decimal = 1
        Dim fges As Decimal = 1

        Dim pcmd1 As New OdbcCommand
        pcmd1.Parameters.Clear()
        Try
            pcmd1.Connection = cnnPGMKAIBS
            pcmd1.CommandText = "SELECT LV_MENGE, VA_MENGE,DIM,TEXT, POSART FROM KABPOS WHERE " _
                              & "FIRMA = ? AND " _
                              & "PROJEKT = ? AND " _
                              & "OZ = ?"
            pcmd1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            pcmd1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            pcmd1.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            pcmd1.CommandType = CommandType.Text
            daKABPOS.SelectCommand = pcmd1
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' A missing position fills the ASKText fields, shows them through ASK() and returns
            ' before any output parameter is written.
            If (dtKABPOS.Rows.Count = 0) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Position '" & _oz & "' fehlt!")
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
                Exit Sub
            End If
        Catch ex As Exception
            ' After the error is reported the sub returns, so no output is changed.
            Dim objFM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally
            If Not pcmd1 Is Nothing Then
                pcmd1.Dispose()
            End If
        End Try

        ' _nep is reset on every call so that a value from an earlier position does not carry
        ' over.
        _nep = ""
        If CB_NEP.Checked = True Then
            ' Positions of type "N" or numeric type 1 skip the L_LESE_PA lookup and keep _nep
            ' empty.
            If iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(0).Item("POSART")) = 1 Then
            Else
                L_LESE_PA(iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim, _nep)

                If _nep <> "" Then
                    ' A non-empty _nep zeroes LV_MENGE in the in-memory row only, so the LV
                    ' quantity adds nothing to the totals.
                    dtKABPOS.Rows(0).Item("LV_MENGE") = "0"
                End If
            End If
        End If

        _lvm = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE"))
        ' VA_MENGE is read straight from the row, so the zeroing above affects only the LV_MENGE
        ' path.
        If tsm_MH_VA.Checked Then
            _lvm = iBSDec(dtKABPOS.Rows(0).Item("VA_MENGE"))
        End If
        _mep = iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim
        _ktx = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim

        Dim pcmd2 As New OdbcCommand
        pcmd2.Parameters.Clear()
        Try
            pcmd2.Parameters.Clear()
            pcmd2.Connection = cnnPGMKAIBS
            pcmd2.CommandText = "SELECT OZ,FAK,LEI FROM KABTL WHERE" _
                         & " FIRMA = ? AND" _
                         & " PROJEKT = ? AND" _
                         & " OZ = ? AND" _
                         & " NR = ?" _
                         & " ORDER BY NR"

            pcmd2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            pcmd2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            pcmd2.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            pcmd2.Parameters.Add("NR", OdbcType.Int).Value = _tl
            pcmd2.CommandType = CommandType.Text
            daKABTL.SelectCommand = pcmd2
            dtKABTL = New DataTable
            ' With no KABTL row for this NR, _lvm, _mep, _ktx and _nep are already set, but the
            ' totals, _eme and _efak stay as the caller passed them.
            If daKABTL.Fill(dtKABTL) = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim objFM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally
            If Not pcmd2 Is Nothing Then
                pcmd2.Dispose()
            End If
        End Try

        fak = iBSDec(dtKABTL.Rows(0).Item("FAK"))
        lei = iBSDec(dtKABTL.Rows(0).Item("LEI"))

        ' A zero divisor in KABTL counts as 1. The caller's _elei is forced to 1 only in this case
        ' and only if it is also zero.
        If lei = 0 Then
            lei = 1
            If _elei = 0 Then
                _elei = 1
            End If
        End If

        ' When _mif or _mil is False, the table value and the caller's value are both neutralised
        ' to 1.
        If _mif = False Then
            fak = 1
            _efak = 1
        End If
        If _mil = False Then
            lei = 1
            _elei = 1
        End If

        ' When tsm_KOF is checked, _ekof acts as a switch: zero stays zero and gives a zero
        ' quantity, and any other value becomes 1.
        If tsm_KOF.Checked = True Then
            If _ekof = 0 Then
            Else
                _ekof = 1
            End If
        End If

        ' Example: fak=2, _efak=1.5, _ekof=1, lei=4, _elei=1 gives fges = 3/4 = 0.75, rounded to
        ' six places.
        fges = Math.Round(fak * _efak * _ekof / (lei * _elei), 6, MidpointRounding.AwayFromZero)

        ' Continuing the example with _lvm=10 and _eko=12: _eme=7.5, _sme grows by 7.5, and _sko
        ' grows by 12*10*0.75 = 90. Quantities round to 3 places, costs to 2, with halves rounded
        ' away from zero.
        _sme = Math.Round(_sme + _lvm * fges, 3, MidpointRounding.AwayFromZero)
        _eme = Math.Round(_lvm * fges, 3, MidpointRounding.AwayFromZero)
        _sko = Math.Round(_sko + _eko * _lvm * fges, 2, MidpointRounding.AwayFromZero)
        ' The caller's factor is overwritten with the combined factor, so _efak now holds fges
        ' rather than the value passed in.
        _efak = fges

    End Sub

    ''' <summary>
    ''' Reads the price KPREIS and the unit ME of KASMAT number _snr under MA_FIRMA. _org is cleared
    ''' first, so an empty number, a missing row or an error returns 0, while _me_ keeps its
    ''' incoming value in those cases.
    ''' </summary>
    Private Sub L_LESE_KASMAT(ByRef _snr As String, ByRef _org As Decimal, ByRef _me_ As String)

        _org = 0

        If _snr = "" Then Exit Sub

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = CnnPGMKAIBS
            cmd.Parameters.Clear()
            cmd.CommandText = "SELECT * FROM KASMAT" _
                            & " WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = MA_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _snr
            cmd.CommandType = CommandType.Text
            daKASMAT.SelectCommand = cmd
            dtKASMAT = New DataTable
            dtKASMAT.Clear()
            daKASMAT.Fill(dtKASMAT)
            If dtKASMAT.Rows.Count = 0 Then
                Exit Sub
            End If

            _org = iBSDec(dtKASMAT.Rows(0).Item("KPREIS"))
            _me_ = iBSStr(dtKASMAT.Rows(0).Item("ME")).Trim

        Catch ex As Exception
            Dim objFM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads only the unit ME from KASGER under GE_FIRMA. An empty number, a missing row or an
    ''' error leaves _me_ unchanged.
    ''' </summary>
    Private Sub L_LESE_KASGER(ByRef _snr As String, ByRef _me_ As String)

        If _snr = "" Then Exit Sub

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = CnnPGMKAIBS
            cmd.Parameters.Clear()
            cmd.CommandText = "SELECT * FROM KASGER" _
                            & " WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _snr
            cmd.CommandType = CommandType.Text
            daKASGER.SelectCommand = cmd
            dtKASGER = New DataTable
            dtKASGER.Clear()
            daKASGER.Fill(dtKASGER)
            If dtKASGER.Rows.Count = 0 Then
                Exit Sub
            End If

            _me_ = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim

        Catch ex As Exception
            Dim objFM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads only the unit ME from KASLON under LO_FIRMA, with the same empty and missing handling
    ''' as the KASGER lookup.
    ''' </summary>
    Private Sub L_LESE_KASLON(ByRef _snr As String, ByRef _me_ As String)

        If _snr = "" Then Exit Sub

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = CnnPGMKAIBS
            cmd.Parameters.Clear()
            cmd.CommandText = "SELECT * FROM KASLON" _
                            & " WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = LO_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _snr
            cmd.CommandType = CommandType.Text
            daKASLON.SelectCommand = cmd
            dtKASLON = New DataTable
            dtKASLON.Clear()
            daKASLON.Fill(dtKASLON)
            If dtKASLON.Rows.Count = 0 Then
                Exit Sub
            End If

            _me_ = iBSStr(dtKASLON.Rows(0).Item("ME")).Trim

        Catch ex As Exception
            Dim objFM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shows a status hint and repaints the form so the hint appears at once.
    ''' </summary>
    Private Sub EKANZ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles EKANZ.GotFocus
        iBS_SetStatusText("Wählen Sie die Kostenart(en)...")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' When a BEZ or EKO cell is activated, its current value is stored in bez_alt or eko_alt
    ''' before any edit. Other columns leave both fields as they are.
    ''' </summary>
    Private Sub EKANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles EKANZ.AfterCellActivate

        Select Case EKANZ.ActiveCell.Column.Key

            Case "BEZ"
                iBS_SetStatusText("Neuer Text")

                bez_alt = iBSStr(EKANZ.ActiveRow.Cells("BEZ").Text).Trim

            Case "EKO"
                iBS_SetStatusText("Neuer Einkaufspreis")

                eko_alt = iBSDec(EKANZ.ActiveRow.Cells("EKO").Value)

        End Select

    End Sub

End Class
