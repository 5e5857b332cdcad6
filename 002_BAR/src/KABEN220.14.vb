' Computes a cost sum for one sub-item (TL) of a position (OZ) from its KABEKT rows, and builds
' display strings that show a formula with its result. L_LESE_EKT reads the rows for the current
' firm and project. It maps each row's short type (KA) to a row of the shared table dtKABKOA_ALLE
' and adds each rounded row cost to the ByRef total. L_ANZ_XX and L_ANZ_YY append "=" and a
' four-decimal result to a formula only when it has an arithmetic operator after its first
' character.
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " 1.) Globale, modulweite Deklarationen "
#End Region
#Region " Elementbeziehungen "

    Private Sub L_LESE_EKT(ByRef OZAktuell As String, ByRef _tlnr As Int32, ByRef _tlfak As Decimal, ByRef _tllei As Decimal,
                           ByRef _tlkox As Decimal)
        ' Reset the output first. A position without KABEKT rows then reports 0, and a failing
        ' loop leaves the sum gathered up to the error.
        _tlkox = 0.0
        Dim KA_ART As String = ""
        Dim KA_PNR As String = ""
        Dim KA_ML As Double
        Dim KA_ZFAK As Double
        Dim KA_BFAK As Double
        Dim EKT_FAK As Decimal
        Dim EKT_KOF As Decimal
        Dim EKT_LEI As Decimal
        Dim EKT_EP As Decimal
        Dim TL_FAK As Decimal = _tlfak
        Dim TL_LEI As Decimal = _tllei
        Dim TL_DFAK As Double = 0.0
        Dim TL_DLEI As Double = 0.0
        Dim TL_DENAU As String = "T" ' Decimale ja/nein
        Dim KA_DENAU As String = "T"
        Dim TL_DVBP As String = ""
        ' A zero performance value would divide by zero in the unit price, so it is taken as 1.
        ' The same is done for each row's LEI.
        If TL_LEI = 0 Then TL_LEI = 1
        Dim cmdDB As New Odbc.OdbcCommand
        Dim dt As DataTable = New DataTable
        cmdDB.Parameters.Clear()
        cmdDB.Connection = cnnPGMKAIBS
        cmdDB.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR ASC"
        cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
        cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
        cmdDB.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
        cmdDB.Parameters.Add("TL", Odbc.OdbcType.Int).Value = _tlnr
        cmdDB.CommandType = CommandType.Text
        daKABEKT.SelectCommand = cmdDB
        dt = New DataTable
        If daKABEKT.Fill(dt) = 0 Then
            cmdDB.Dispose()
            Exit Sub
        End If
        Dim ERG_KOXP As Decimal = 0.0
        ' Empty group defaults to A, and the shared KA table is loaded on first use, because ka_nr
        ' below indexes its rows directly.
        If ka_gruppe = "" Then ka_gruppe = "A"
        If dtKABKOA_ALLE.Rows.Count = 0 Then L_HOLE_KA()
        Try
            For ii As Int32 = 0 To System.Convert.ToInt32(dt.Rows.Count - 1)
                Dim KA_NEU As String = iBSStr(dt.Rows(ii).Item("KA")).Trim
                Dim ka_nr As Integer = 0
                KAS210.KAS210_LEKA(ka_gruppe, KA_NEU, ka_nr)
                ' Wenn ungültige Kurzart (Alk+ALw) in KABEKT, dann Kurzart := KA_Basis
                If DollarStatus < 0 Then ka_nr = 2
                KA_ART = iBSStr(dtKABKOA_ALLE.Rows(ka_nr).Item("ART")).Trim
                KA_ML = iBSDec(dtKABKOA_ALLE.Rows(ka_nr).Item("ML"))
                KA_ZFAK = iBSDec(dtKABKOA_ALLE.Rows(ka_nr).Item("ZFAK"))
                KA_BFAK = iBSDec(dtKABKOA_ALLE.Rows(ka_nr).Item("BFAK"))
                EKT_FAK = iBSDec(dt.Rows(ii).Item("FAK"))
                EKT_KOF = iBSDec(dt.Rows(ii).Item("KOF"))
                EKT_LEI = iBSDec(dt.Rows(ii).Item("LEI"))
                If EKT_LEI = 0 Then EKT_LEI = 1
                If TL_DENAU = "F" Then   ' Wenn FALSCH, dann unendliche Anzahl Dezimalen ohne Rundung des Ergebnisses.
                    EKT_FAK = 1.0
                    TL_FAK = 1.0
                End If
                If KA_DENAU = "F" Then   ' Wenn FALSCH, dann unendliche Anzahl Dezimalen ohne Rundung des Ergebnisses.
                    EKT_LEI = 1.0
                    TL_LEI = 1.0
                End If
                ' Unit price, rounded to 6 places. Example: TL_FAK 2, TL_LEI 0 (taken as 1), FAK
                ' 1, KOF 3 and LEI 4 give 2*1*3/(1*4) = 1.5.
                EKT_EP = System.Math.Round(((TL_FAK * EKT_FAK * EKT_KOF) / (TL_LEI * EKT_LEI)), 6, MidpointRounding.AwayFromZero)
                ' Restore the caller's factors so the next row starts from them again.
                TL_FAK = _tlfak
                TL_LEI = _tllei
                If TL_LEI = 0 Then TL_LEI = 1
                ' Type S costs by hours: STD*ML*ZFAK*unit price. For example, STD 2, ML 10 and
                ' ZFAK 1 with a unit price of 1.5 give 30.00. Each row is rounded to 2 places
                ' before it is summed.
                If KA_ART = "S" Then
                    Dim KA_STD As Decimal = iBSDec(dt.Rows(ii).Item("STD"))
                    ERG_KOXP = System.Math.Round((KA_STD * KA_ML * KA_ZFAK * EKT_EP), 2, MidpointRounding.AwayFromZero)
                    _tlkox = _tlkox + ERG_KOXP
                Else
                    Dim _EKT_KOS As Decimal = iBSDec(dt.Rows(ii).Item("KOS"))
                    ' Other types use the row's cost KOS, scaled by the type's KFAK only while the
                    ' menu option is checked.
                    If tsm_KFAKTOR.Checked Then
                        _EKT_KOS = _EKT_KOS * iBSDec(dtKABKOA_ALLE.Rows(ka_nr).Item("KFAK"))
                    End If
                    ERG_KOXP = System.Math.Round((_EKT_KOS * KA_ZFAK * EKT_EP), 2, MidpointRounding.AwayFromZero)
                    _tlkox = _tlkox + ERG_KOXP
                End If
            Next ii
        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and the method returns; the Finally block
            ' still disposes the command.
            Dim st As New StackTrace()
            Dim ifm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns an input that already holds = unchanged. Otherwise it appends = and the result with
    ''' four decimals and culture-specific group separators if +, -, * or / occurs after the first
    ''' character. Example: "2*3" with 6 gives "2*3=6.0000", but "-5" stays "-5", since an index of
    ''' 0 adds nothing.
    ''' </summary>
    Private Sub L_ANZ_XX(ByVal P_XX As String, ByVal P_ERG As Double, ByRef P_XA As String)
        Dim P_Plus As Int32 = 0
        If P_XX.IndexOf("=") >= 0 Then
            P_XA = P_XX
        Else
            If P_XX = "" Then
                P_XA = ""
            Else
                P_Plus = 0
                P_Plus = P_Plus + System.Math.Max(P_XX.IndexOf("+"), 0)
                P_Plus = P_Plus + System.Math.Max(P_XX.IndexOf("-"), 0)
                P_Plus = P_Plus + System.Math.Max(P_XX.IndexOf("*"), 0)
                P_Plus = P_Plus + System.Math.Max(P_XX.IndexOf("/"), 0)
                If P_Plus > 0 Then
                    P_XA = P_XX & "=" & P_ERG.ToString("###,###,###,##0.0000")
                Else
                    P_XA = P_XX
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works like L_ANZ_XX, but ^ also counts and an existing = is not checked, so "a=b+c" still
    ''' gets a result appended. An operator counts only at an index above 0, so a lone leading sign
    ''' appends nothing.
    ''' </summary>
    Private Sub L_ANZ_YY(ByVal _ye As String, ByVal _erg As Double, ByRef _ya As String)
        Dim _plus1 As Int32 = 0
        Dim _plus2 As Int32 = 0
        _ya = ""
        If _ye = "" Then
            _ya = ""
        Else
            _plus1 = _ye.IndexOf("+")
            If _plus1 > 0 Then _plus2 = _plus2 + _plus1
            _plus1 = _ye.IndexOf("-")
            If _plus1 > 0 Then _plus2 = _plus2 + _plus1
            _plus1 = _ye.IndexOf("*")
            If _plus1 > 0 Then _plus2 = _plus2 + _plus1
            _plus1 = _ye.IndexOf("/")
            If _plus1 > 0 Then _plus2 = _plus2 + _plus1
            _plus1 = _ye.IndexOf("^")
            If _plus1 > 0 Then _plus2 = _plus2 + _plus1
            If _plus2 = 0 Then
                _ya = _ye
            Else
                _ya = _ye & "=" & _erg.ToString("###,###,###,##0.0000")
            End If
        End If
    End Sub

#End Region
End Class
