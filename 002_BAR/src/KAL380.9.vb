' Loads record, address, company, project and cost-centre data over ODBC into form-level fields
' for later use. Each method builds a parameterized SELECT, assigns it as the SelectCommand of a
' shared data adapter, fills a fresh DataTable and copies trimmed values from its first row into
' fields. L_LESE_RK reads one KABRKO row and builds two multi-line address blocks from it.
' L_LESE_AD uses that same row's KD column for its mandate lookup, so it must run after L_LESE_RK.
' L_LESE_PR and L_LESE_KS take a project number and a cost-centre number in the string form
' L_LESE_RK writes to rko_prnr and rko_kost. Exceptions are passed to Fehlermeldung and the method
' returns, so fields not yet assigned keep their earlier or cleared values.
Imports System.Data.Odbc
Imports GL
Imports GL.Bebu

Partial Public Class KAL380
	Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads phone, fax and e-mail for one address ident, then the newest mandate reference for the
    ''' record's KD customer. DollarStatus tells the caller the result: it is -1 only when the ident
    ''' matched no row, and 0 in every other case, including errors and ident 0.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer)
        DollarStatus = 0
        ' Ident 0 counts as no address: the method returns with DollarStatus 0 and leaves ag_tel,
        ' ag_fax, ag_mail and ag_mandatsreferenz as they were.
        If _ident = 0 Then Return
        Dim cmdValue As New Odbc.OdbcCommand
        Try
            cmdValue.Parameters.Clear()
            cmdValue.Connection = cnnPGMDBIBS
            cmdValue.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            cmdValue.Parameters.Add("IDENT", OdbcType.Int).Value = _ident
            cmdValue.CommandType = CommandType.Text
            daGLADRES.SelectCommand = cmdValue
            ' A new DataTable on every call keeps rows from an earlier lookup from mixing with
            ' this one.
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)
            If dtGLADRES.Rows.Count = 0 Then
                ASKText = ""
                ' The message is assembled item by item in ASKText with PutItemID and then shown
                ' by ASK. Only T0 and B0 carry text, so the user sees one line and one OK button.
                PutItemID(ASKText, "T0", "Die Adresse mit der Identnummer: '" & _ident & "' wurde nicht gefunden!")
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
                ' DollarStatus is set to -1 only after ASK returns, so the caller can tell a
                ' missing address apart from a successful read or a skipped one.
                DollarStatus = -1
                Return
            End If
        Catch ex As Exception
            Dim _stackTrace = New StackTrace()
            Dim F_obj As New Fehlermeldung(_stackTrace, ex, False, "")
            ' On a query error the contact fields are left untouched and DollarStatus stays 0.
            Return
        Finally
            If Not IsNothing(cmdValue) Then cmdValue.Dispose()
        End Try
        ' This is reached only when GLADRES returned at least one row, and only the first row is
        ' used.
        ag_tel = iBSStr(dtGLADRES.Rows(0)("TEL")).Trim
        ag_fax = iBSStr(dtGLADRES.Rows(0)("FAX")).Trim
        ag_mail = iBSStr(dtGLADRES.Rows(0)("E_MAIL1")).Trim
        ' This reads dtKABRKO, so L_LESE_RK must have loaded a row first. When KD is 0 the method
        ' returns here with ag_mandatsreferenz cleared.
        ag_mandatsreferenz = ""
        If iBSInt(dtKABRKO.Rows(0)("KD")) = 0 Then Return
        Dim cmdValue1 As New Odbc.OdbcCommand()
        Try
            cmdValue1.Parameters.Clear()
            dtFIPERSLAST = New DataTable
            dtFIPERSLAST.Clear()
            cmdValue1.Connection = cnnPGMDBIBS
            cmdValue1.CommandText = "SELECT * FROM FIPERSLAST WHERE IDENT_ADRESSE = ? AND KTOA = ? AND FIRMA = ?"
            cmdValue1.CommandText = "SELECT * FROM FIPERSLAST WHERE FIRMA = ? AND KTOA = ? AND KTO = ? AND ERTEILT_AM > ? ORDER BY ERTEILT_AM DESC"
            ' ODBC binds the ? markers by position, so the parameters must be added in the order
            ' FIRMA, KTOA, KTO, ERTEILT_AM to match the SELECT that runs.
            cmdValue1.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            cmdValue1.Parameters.Add("KTOA", OdbcType.Char).Value = "D"
            ' The account number is the KD customer from the record L_LESE_RK loaded, with account
            ' type "D".
            cmdValue1.Parameters.Add("KTO", OdbcType.Int).Value = iBSInt(dtKABRKO.Rows(0)("KD"))
            cmdValue1.Parameters.Add("ERTEILT_AM", OdbcType.Date).Value = "01.01.0001"
            cmdValue1.CommandType = CommandType.Text
            daFIPERSLAST.SelectCommand = cmdValue1
            daFIPERSLAST.Fill(dtFIPERSLAST)
            ' Because of ORDER BY ERTEILT_AM DESC, row 0 is the most recently granted mandate.
            ' With no match, ag_mandatsreferenz keeps the empty value set above.
            If dtFIPERSLAST.Rows.Count > 0 Then
                ag_mandatsreferenz = iBSStr(dtFIPERSLAST.Rows(0)("MANDATSREFERENZ")).Trim
            End If
        Catch ex As Exception
            Dim _stackTrace = New StackTrace()
            ' An error here leaves ag_mandatsreferenz empty while phone, fax and mail are already
            ' set.
            Dim F_obj As New Fehlermeldung(_stackTrace, ex, False, "")
        Finally
            If Not IsNothing(cmdValue1) Then cmdValue1.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Reads the company row for AppVar.FIRMA and builds a one-line sender string for the BIETER
    ''' control. With no row, or on an error, it returns before any ab_ field is assigned.
    ''' </summary>
    Private Sub L_LESE_FI()
        Dim cmdValue As New Odbc.OdbcCommand
        Try
            cmdValue.Parameters.Clear()
            cmdValue.Connection = cnnPGMDBIBS
            cmdValue.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
            cmdValue.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            cmdValue.CommandType = CommandType.Text
            daGLFIRMA.SelectCommand = cmdValue
            dtGLFIRMA = New DataTable
            daGLFIRMA.Fill(dtGLFIRMA)
            If dtGLFIRMA.Rows.Count = 0 Then
                Return
            End If
        Catch ex As Exception
            Dim _stackTrace = New StackTrace()
            Dim F_obj As New Fehlermeldung(_stackTrace, ex, False, "")
            Return
        Finally
            If Not IsNothing(cmdValue) Then cmdValue.Dispose()
        End Try

        ab_kname = iBSStr(dtGLFIRMA.Rows(0)("KBEZ")).Trim
        ab_name1 = iBSStr(dtGLFIRMA.Rows(0)("BEZ1")).Trim
        ab_name2 = iBSStr(dtGLFIRMA.Rows(0)("BEZ2")).Trim
        ab_str = iBSStr(dtGLFIRMA.Rows(0)("STRASSE")).Trim
        ab_lkz = iBSStr(dtGLFIRMA.Rows(0)("LKZ")).Trim
        ab_plz = iBSStr(dtGLFIRMA.Rows(0)("PLZ")).Trim
        ab_ort = iBSStr(dtGLFIRMA.Rows(0)("ORT")).Trim
        ab_ust_id = iBSStr(dtGLFIRMA.Rows(0)("UST_IDENT")).Trim
        ' Parts are joined with " · " and are not skipped when empty. For example, BEZ1 "A", BEZ2
        ' "", STRASSE "S", LKZ "D", PLZ "123", ORT "X" gives "A ·  · S · D 123 X". Without a
        ' country code the LKZ part and its space are dropped.
        If ab_lkz = "" Then
            ab_komplett = ab_name1 & " · " & ab_name2 & " · " & ab_str & " · " & ab_plz & " " & ab_ort
        Else
            ab_komplett = ab_name1 & " · " & ab_name2 & " · " & ab_str & " · " & ab_lkz & " " & ab_plz & " " & ab_ort
        End If
        ab_glaeubiger_id = iBSStr(dtGLFIRMA.Rows(0)("GLAEUBIGER_ID")).Trim
        ' ab_ust_ident and ab_ust_id both receive the same UST_IDENT value.
        ab_ust_ident = iBSStr(dtGLFIRMA.Rows(0)("UST_IDENT")).Trim
        BIETER.Value = ab_komplett
    End Sub
    ''' <summary>
    ''' Loads the record identified by company ALF_FNR, type H_TYP, year, BKR value and number
    ''' _renr. From it the method fills the customer number, the KABRKO text fields and two address
    ''' blocks, ag_adresse and pl_adresse.
    ''' </summary>
    Private Sub L_LESE_RK(ByVal _renr As String)

        Dim _jahr As Integer = 0
        Dim _bkr As Integer = 0
        ' For type R, DD_BKR must hold "year.bkr" with a dot. For example, "24.3" gives _jahr 24
        ' and _bkr 3. This split runs outside the Try, so a value without a dot raises to the
        ' caller.
        If H_TYP.Value = "R" Then
            Dim _arr() As String = DD_BKR.Value.split(CType(".", Char))
            _jahr = iBSInt(_arr(0))
            _bkr = iBSInt(_arr(1))
        End If
        ' Types A and W, and any other type except R, query with JAHR and BKR of 0.
        If H_TYP.Value = "A" Or H_TYP.Value = "W" Then
            _jahr = 0
            _bkr = 0
        End If

        Dim cmdValuer As New Odbc.OdbcCommand

        Try
            cmdValuer.Parameters.Clear()
            cmdValuer.Connection = cnnPGMKAIBS
            cmdValuer.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? " & _
                                    "AND NUMMER = ?"
            cmdValuer.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
            cmdValuer.Parameters.Add("TYP", OdbcType.Char).Value = H_TYP.Value
            cmdValuer.Parameters.Add("JAHR", OdbcType.Int).Value = _jahr
            cmdValuer.Parameters.Add("BKR", OdbcType.Int).Value = _bkr
            cmdValuer.Parameters.Add("NUMMER", OdbcType.Char).Value = _renr
            cmdValuer.CommandType = CommandType.Text
            daKABRKO.SelectCommand = cmdValuer
            dtKABRKO = New DataTable
            daKABRKO.Fill(dtKABRKO)

            ' The customer number comes from KD, or from AG when KD is 0. The "##########" format
            ' drops leading zeros, and a value of 0 becomes an empty string: 4711 gives "4711" and
            ' 0 gives "". If no row matched, Rows(0) raises here and the catch reports it, leaving
            ' every field of this method unchanged.
            If iBSInt(dtKABRKO.Rows(0)("KD")) = 0 Then
                ag_kundennummer = iBSInt(dtKABRKO.Rows(0)("AG")).ToString("##########")
            Else
                ag_kundennummer = iBSInt(dtKABRKO.Rows(0)("KD")).ToString("##########")
            End If

            rko_kz__ = iBSStr(dtKABRKO.Rows(0)("KZ")).Trim
            rko_prnr = iBSStr(dtKABRKO.Rows(0)("PROJEKT")).Trim
            rko_kost = iBSInt(dtKABRKO.Rows(0)("KOST")).ToString("##########")
            rko_sako = iBSInt(dtKABRKO.Rows(0)("SAKO")).ToString("##########")
            rko_btr1 = iBSStr(dtKABRKO.Rows(0)("TEXT_01")).Trim
            rko_btr2 = iBSStr(dtKABRKO.Rows(0)("TEXT_02")).Trim
            rko_btr3 = iBSStr(dtKABRKO.Rows(0)("TEXT_03")).Trim
            rko_btr4 = iBSStr(dtKABRKO.Rows(0)("TEXT_04")).Trim
            rko_btr5 = iBSStr(dtKABRKO.Rows(0)("TEXT_05")).Trim
            rko_btr6 = iBSStr(dtKABRKO.Rows(0)("TEXT_06")).Trim
            rko_btr7 = iBSStr(dtKABRKO.Rows(0)("TEXT_07")).Trim
            rko_btr8 = iBSStr(dtKABRKO.Rows(0)("TEXT_08")).Trim
            rko_rtf1 = iBSStr(dtKABRKO.Rows(0)("RTF_TEXT")).Trim

            ' The address fields are cleared first so a value missing from this row cannot carry
            ' over from an earlier record.
            ag_adresse = ""
            ag_anrede = ""
            ag_name1 = ""
            ag_name2 = ""
            ag_name3 = ""
            ag_name4 = ""
            ag_str = ""
            ag_lkz = ""
            ag_plz = ""
            ag_ort = ""
            ag_anrede = iBSStr(dtKABRKO.Rows(0)("AG_ANREDE")).Trim
            ag_name1 = iBSStr(dtKABRKO.Rows(0)("AG_NAME1")).Trim
            ag_name2 = iBSStr(dtKABRKO.Rows(0)("AG_NAME2")).Trim
            ag_name3 = iBSStr(dtKABRKO.Rows(0)("AG_NAME3")).Trim
            ag_name4 = iBSStr(dtKABRKO.Rows(0)("AG_NAME4")).Trim
            ag_str = iBSStr(dtKABRKO.Rows(0)("AG_STR")).Trim
            ag_lkz = iBSStr(dtKABRKO.Rows(0)("AG_LKZ")).Trim
            ag_plz = iBSStr(dtKABRKO.Rows(0)("AG_PLZ")).Trim
            ag_ort = iBSStr(dtKABRKO.Rows(0)("AG_ORT")).Trim
            ' Each non-empty line is followed by vbLf. The postcode line is always appended last,
            ' even when empty. For example, salutation "S" and name1 "N" with PLZ "1" and ORT "O"
            ' give "S" vbLf "N" vbLf "1 O".
            If ag_anrede <> "" Then ag_adresse = ag_anrede & vbLf
            If ag_name1 <> "" Then ag_adresse = ag_adresse & ag_name1 & vbLf
            If ag_name2 <> "" Then ag_adresse = ag_adresse & ag_name2 & vbLf
            If ag_name3 <> "" Then ag_adresse = ag_adresse & ag_name3 & vbLf
            If ag_name4 <> "" Then ag_adresse = ag_adresse & ag_name4 & vbLf
            If ag_str <> "" Then ag_adresse = ag_adresse & ag_str & vbLf
            If ag_lkz = "" Then
                ag_adresse = ag_adresse & ag_plz & " " & ag_ort
            Else
                ag_adresse = ag_adresse & ag_lkz & " " & ag_plz & " " & ag_ort
            End If

            ' The letterhead path is taken from this record, so every call replaces it.
            Pfadname_Briefbogen = iBSStr(dtKABRKO.Rows(0)("BRIEFBOGEN")).Trim

            ' The PL_ columns are built into pl_adresse by the same rules as ag_adresse above.
            pl_adresse = ""
            pl_anrede = ""
            pl_name1 = ""
            pl_name2 = ""
            pl_name3 = ""
            pl_name4 = ""
            pl_str = ""
            pl_lkz = ""
            pl_plz = ""
            pl_ort = ""

            pl_anrede = iBSStr(dtKABRKO.Rows(0)("PL_ANREDE")).Trim
            pl_name1 = iBSStr(dtKABRKO.Rows(0)("PL_NAME1")).Trim
            pl_name2 = iBSStr(dtKABRKO.Rows(0)("PL_NAME2")).Trim
            pl_name3 = iBSStr(dtKABRKO.Rows(0)("PL_NAME3")).Trim
            pl_name4 = iBSStr(dtKABRKO.Rows(0)("PL_NAME4")).Trim
            pl_str = iBSStr(dtKABRKO.Rows(0)("PL_STR")).Trim
            pl_lkz = iBSStr(dtKABRKO.Rows(0)("PL_LKZ")).Trim
            pl_plz = iBSStr(dtKABRKO.Rows(0)("PL_PLZ")).Trim
            pl_ort = iBSStr(dtKABRKO.Rows(0)("PL_ORT")).Trim
            If pl_anrede <> "" Then pl_adresse = pl_anrede & vbLf
            If pl_name1 <> "" Then pl_adresse = pl_adresse & pl_name1 & vbLf
            If pl_name2 <> "" Then pl_adresse = pl_adresse & pl_name2 & vbLf
            If pl_name3 <> "" Then pl_adresse = pl_adresse & pl_name3 & vbLf
            If pl_name4 <> "" Then pl_adresse = pl_adresse & pl_name4 & vbLf
            If pl_str <> "" Then pl_adresse = pl_adresse & pl_str & vbLf
            If pl_lkz = "" Then
                pl_adresse = pl_adresse & pl_plz & " " & pl_ort
            Else
                pl_adresse = pl_adresse & pl_lkz & " " & pl_plz & " " & pl_ort
            End If
        Catch ex As Exception
            Dim _stackTrace = New StackTrace()
            Dim F_obj As New Fehlermeldung(_stackTrace, ex, False, "")
        Finally
            If Not IsNothing(cmdValuer) Then cmdValuer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills rko_kubez1 to rko_kubez3 from the KABPRO project for company PR_FIRMA. All three are
    ''' cleared first, so an empty number or a query error leaves them empty. When the project is
    ''' not found, rko_kubez1 holds a notice text instead of a description.
    ''' </summary>
    Private Sub L_LESE_PR(ByRef rko_prnr As String)

        rko_kubez1 = ""
        rko_kubez2 = ""
        rko_kubez3 = ""

        If rko_prnr = "" Then
            Return
        End If

        Dim cmdValue As New Odbc.OdbcCommand
        cmdValue.Parameters.Clear()
        Try
            cmdValue.Connection = cnnPGMKAIBS
            cmdValue.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdValue.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdValue.Parameters.Add("NUMMER", OdbcType.Char).Value = rko_prnr
            cmdValue.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdValue
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)


            If dtKABPRO.Rows.Count = 0 Then
                rko_kubez1 = "Projekt ist '" & rko_prnr & "' ist nicht mehr vorhanden!"
                Return
            End If
        Catch ex1 As Exception
            Dim _stackTrace = New StackTrace()
            Dim F_obj As New Fehlermeldung(_stackTrace, ex1, False, "")
            Return
        Finally
            If Not IsNothing(cmdValue) Then cmdValue.Dispose()
        End Try

        rko_kubez1 = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
        rko_kubez2 = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
        rko_kubez3 = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

    End Sub

    ''' <summary>
    ''' Fills the cost-centre description from BBKSTK and the site-manager contact data from
    ''' BebuKostenstelleDaten. All outputs are cleared first. A zero cost centre returns with
    ''' everything empty, and a cost centre with no BBKSTK row leaves "??? " plus the number; for
    ''' example "120" gives "??? 120".
    ''' </summary>
    Private Sub L_LESE_KS(ByRef rko_kost As String)
        rko_kobz = ""
        rko_bl_name = ""
        rko_bl_tele = ""
        rko_bl_mail = ""
        rko_bl_fax = ""

        If iBSInt(rko_kost) = 0 Then
            Return
        End If

        Dim cmdValuebb As New Odbc.OdbcCommand
        cmdValuebb.Parameters.Clear()

        cmdValuebb.Connection = cnnPGMDBIBS
        Dim _structData As New structKostenstelleDaten
        Dim _Result As Boolean
        Try
            cmdValuebb.Connection = cnnPGMDBIBS
            cmdValuebb.CommandText = "SELECT * FROM BBKSTK WHERE FIRMA = ? AND KST = ?"
            cmdValuebb.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            cmdValuebb.Parameters.Add("KST", OdbcType.Int).Value = iBSInt(rko_kost)
            cmdValuebb.CommandType = CommandType.Text
            daBBKSTK.SelectCommand = cmdValuebb
            dtBBKSTK = New DataTable
            dtBBKSTK.Clear()
            daBBKSTK.Fill(dtBBKSTK)

            If dtBBKSTK.Rows.Count = 0 Then
                rko_kobz = "??? " & rko_kost
                Return
            End If
        Catch ex1 As Exception
            Dim _stackTrace = New StackTrace()
            Dim F_obj As New Fehlermeldung(_stackTrace, ex1, False, "")
            Return
        Finally
            If Not IsNothing(cmdValuebb) Then cmdValuebb.Dispose()
        End Try

        ' This is reached only when BBKSTK returned a row; its TEXT3 column becomes the
        ' description.
        rko_kobz = iBSStr(dtBBKSTK.Rows(0)("TEXT3")).Trim

        _structData = New structKostenstelleDaten
        _structData.Firma = AppVar.FIRMA
        _structData.Kostenstelle = iBSInt(rko_kost)
        ' The lookup receives company and cost centre in _structData and is read back through it.
        ' On True the four contact fields are copied from it.
        _Result = BebuKostenstelleDaten(_structData)
        If _Result = True Then
            rko_bl_name = _structData.BauleiterName
            rko_bl_mail = _structData.BauleiterEmail
            rko_bl_tele = _structData.BauleiterTelefon
            rko_bl_fax = _structData.BauleiterTelefax
        Else
            ' On failure the contact fields stay empty, and the user sees the FehlerHinweis text
            ' from _structData in a message with a single OK button.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Lesen der Kostenstellendaten:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", _structData.FehlerHinweis)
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
    End Sub


End Class
